/*
 * Declares the units of a moment per unit length as static fields for the generic base, and
 * overrides unit-aware formatting so each unit gets its own number of decimals. N·mm/mm, N·cm/cm
 * and N·m/m all reduce to a force, so they share factor 1, while the kilo and mega units scale by
 * 0.001 and 0.000001. The base's ToString(unit) calls the two-argument override here, so both
 * forms format the same way.
 */
using System;

namespace SellaVia.Measurement
{
    [Serializable()]
    public class LineMoment : MeasurementBase<LineMoment, MeasurementUnit<LineMoment>>
    {
        
        // Basiseinheiten
        public static readonly MeasurementUnit<LineMoment> Nmm_mm = new MeasurementUnit<LineMoment>("Nmm/mm", "NewtonMillimeter pro Milimeter", 1d);
        public static readonly MeasurementUnit<LineMoment> Ncm_cm = new MeasurementUnit<LineMoment>("Ncm/cm", "NewtonZentimeter pro Zentimeter", 1d);
        public static readonly MeasurementUnit<LineMoment> Nm_m = new MeasurementUnit<LineMoment>("Nm/m", "NewtonMeter pro Meter", 1d);

        /// <summary>
        /// One kNm/m is 1000 Nm/m, so a factor of 0.001 gives the amount in kilonewton units for
        /// each base unit.
        /// </summary>
        public static readonly MeasurementUnit<LineMoment> kNmm_mm = new MeasurementUnit<LineMoment>("kNmm/mm", "KilonewtonMillimeter pro Milimeter", 0.001d);
        public static readonly MeasurementUnit<LineMoment> kNcm_cm = new MeasurementUnit<LineMoment>("kNcm/cm", "KilonewtonZentimeter pro Zentimeter", 0.001d);
        public static readonly MeasurementUnit<LineMoment> kNm_m = new MeasurementUnit<LineMoment>("kNm/m", "KilonewtonMeter pro Meter", 0.001d);

        public static readonly MeasurementUnit<LineMoment> MNcm_cm = new MeasurementUnit<LineMoment>("MNcm/cm", "MeganewtonZentimeter pro Zentimeter", 0.000001d);
        public static readonly MeasurementUnit<LineMoment> MNm_m = new MeasurementUnit<LineMoment>("MNm/m", "MeganewtonMeter pro Meter", 0.000001d);

        // US-Einheiten
        public static readonly MeasurementUnit<LineMoment> lbfft_ft = new MeasurementUnit<LineMoment>("lbf ft/ft", "Pounds-Feet pro Feet", 0.22480892365533914d);

        /// <summary>
        /// The indexer converts the stored base value into the requested unit before it is
        /// formatted with the pattern chosen below, and the number uses the current culture's
        /// decimal separator.
        /// </summary>
        public override string ToString(MeasurementUnit<LineMoment> unit, bool showUnitSymbol)
        {
            // Any unit whose Name matches no case below keeps this pattern, with one or two
            // decimals.
            string numformat = "0.0#";

            // Cases match the descriptive texts passed to the fields above character for
            // character, so changing a unit's text without its case here falls back to the default
            // pattern.
            switch (unit.Name)
            {
                case "NewtonMillimeter pro Milimeter":
                    {
                        numformat = "0";
                        break;
                    }

                case "NewtonZentimeter pro Zentimeter":
                    {
                        numformat = "0";
                        break;
                    }

                case "NewtonMeter pro Meter":
                    {
                        numformat = "0";
                        break;
                    }

                // Kilo units show one to three decimals, e.g. 12.3456 kNm/m prints as 12.346.
                case "KilonewtonMillimeter pro Milimeter":
                    {
                        numformat = "0.0##";
                        break;
                    }

                case "KilonewtonZentimeter pro Zentimeter":
                    {
                        numformat = "0.0##";
                        break;
                    }

                case "KilonewtonMeter pro Meter":
                    {
                        numformat = "0.0##";
                        break;
                    }

                // Mega units keep four to six decimals because their values are a million times
                // smaller than in the base unit, e.g. 0.00125 MNm/m prints as 0.00125.
                case "MeganewtonZentimeter pro Zentimeter":
                    {
                        numformat = "0.0000##";
                        break;
                    }

                case "MeganewtonMeter pro Meter":
                    {
                        numformat = "0.0000##";
                        break;
                    }

                case "Pounds-Feet pro Feet":
                    {
                        numformat = "0.##";
                        break;
                    }
            }

            // Without the symbol only the formatted number is returned.
            if (showUnitSymbol)
                return string.Format("{0} {1}", this[unit].ToString(numformat), unit.Symbol);
            else
                return string.Format("{0}", this[unit].ToString(numformat));
        }
    }
}
