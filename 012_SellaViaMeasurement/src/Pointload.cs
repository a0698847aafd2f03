using System;

namespace SellaVia.Measurement
{
    /// <summary>
    /// Force; the base unit is the newton.
    /// </summary>
    [Serializable()]
    public class Pointload : MeasurementBase<Pointload, MeasurementUnit<Pointload>>
    {
        public static readonly MeasurementUnit<Pointload> N = new MeasurementUnit<Pointload>("N", "Newton", 1d);
        public static readonly MeasurementUnit<Pointload> kN = new MeasurementUnit<Pointload>("kN", "Kilonewton", 0.001d);
    }
}
