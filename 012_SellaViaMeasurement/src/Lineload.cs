using System;

namespace SellaVia.Measurement
{
    /// <summary>
    /// Force per length; 1 kN/m equals the base unit N/mm.
    /// </summary>
    [Serializable()]
    public class Lineload : MeasurementBase<Lineload, MeasurementUnit<Lineload>>
    {
        public static readonly MeasurementUnit<Lineload> kN_m = new MeasurementUnit<Lineload>("kN/m", "Kilonewton pro Meter", 1d);
    }
}
