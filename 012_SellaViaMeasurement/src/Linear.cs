/*
 * Defines length as a quantity kept in millimetres, with three units whose factor is the unit's
 * value per millimetre.
 */
using System;

namespace SellaVia.Measurement
{
    /// <summary>
    /// Length; the base unit is the millimetre.
    /// </summary>
    [Serializable()]
    public class Linear : MeasurementBase<Linear, MeasurementUnit<Linear>>
    {
        public static readonly MeasurementUnit<Linear> mm = new MeasurementUnit<Linear>("mm", "Millimeter", 1d);
        public static readonly MeasurementUnit<Linear> cm = new MeasurementUnit<Linear>("cm", "Zentimeter", 0.1d);
        /// <summary>
        /// With factor 0.001, 1500 mm reads as 1.5 m.
        /// </summary>
        public static readonly MeasurementUnit<Linear> m = new MeasurementUnit<Linear>("m", "Meter", 0.001d);
    }
}
