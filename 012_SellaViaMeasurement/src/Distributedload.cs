/*
 * Declares the units of an area load (force per area) as public static fields, which the generic
 * base class's static constructor collects by reflection into its table of units keyed by symbol.
 * The third argument reads as how many of that unit make one N/mm², e.g. 1 N/mm² = 100 N/cm² =
 * 1000 kN/m².
 */
using System;
namespace SellaVia.Measurement
{
    [Serializable()]
    public class Distributedload : MeasurementBase<Distributedload, MeasurementUnit<Distributedload>>
    {
        /// <summary>
        /// N/mm², MN/m² and MPa all carry factor 1, so which one becomes the base unit depends on
        /// which field with factor 1 and zero offset reflection returns first.
        /// </summary>
        public static readonly MeasurementUnit<Distributedload> N_mm2 = new MeasurementUnit<Distributedload>("N/mm²", "Newton pro Quadrat-Millimeter", 1d);
        public static readonly MeasurementUnit<Distributedload> N_cm2 = new MeasurementUnit<Distributedload>("N/cm²", "Newton pro Quadrat-Zentimeter", 100d);

        public static readonly MeasurementUnit<Distributedload> kN_mm2 = new MeasurementUnit<Distributedload>("kN/mm²", "Kilonewton pro Quadrat-Millimeter", 0.001d);

        public static readonly MeasurementUnit<Distributedload> kN_cm2 = new MeasurementUnit<Distributedload>("kN/cm²", "Kilonewton pro Quadrat-Zentimeter", 0.1d);
        public static readonly MeasurementUnit<Distributedload> kN_m2 = new MeasurementUnit<Distributedload>("kN/m²", "Kilonewton pro Quadrat-Meter", 1000d);

        public static readonly MeasurementUnit<Distributedload> MN_cm2 = new MeasurementUnit<Distributedload>("MN/cm²", "Meganewton pro Quadrat-Zentimeter", 0.0001d);
        public static readonly MeasurementUnit<Distributedload> MN_m2 = new MeasurementUnit<Distributedload>("MN/m²", "Meganewton pro Quadrat-Meter", 1d);

        public static readonly MeasurementUnit<Distributedload> MPa = new MeasurementUnit<Distributedload>("MPa", "Megapascal", 1d);

        /// <summary>
        /// One N/mm² is about 145.04 psi, and the ksi factor is that psi factor divided by 1000.
        /// </summary>
        public static readonly MeasurementUnit<Distributedload> psi = new MeasurementUnit<Distributedload>("psi", "Pounds pro Inch", 145.0377377302168);
        public static readonly MeasurementUnit<Distributedload> psf = new MeasurementUnit<Distributedload>("psf", "Pound per square foot", 20885.433788371);
        public static readonly MeasurementUnit<Distributedload> ksi = new MeasurementUnit<Distributedload>("ksi", "Kilopound per square inch", 0.14503773773021683);
    }
}
