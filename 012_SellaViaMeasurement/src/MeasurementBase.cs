/*
 * Serves as the generic base for typed physical quantities: each instance stores one value in the
 * base unit, and every unit-aware read or write converts through a MeasurementUnit on the way in
 * or out. A static constructor, run once per closed generic type, gathers the public static unit
 * fields of the concrete quantity type into a table keyed by symbol and picks the base unit, so
 * string lookups, Parse and ToString() depend on those fields. Parse splits text like "12,5 kN/m²"
 * into number and symbol, and the operators combine quantities of the same type only through their
 * base values.
 */
using System;
using System.Reflection;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Globalization;

namespace SellaVia.Measurement
{
    [Serializable()]
    public abstract class MeasurementBase<TMeasureType, TMeasureUnit> : MeasurementBase,
                                                                       IComparable, IComparable<TMeasureType>,
                                                                       IMeasureable
                                                                         where TMeasureType : MeasurementBase, new()
            where TMeasureUnit : MeasurementUnit
    {

        #region "Constant/Shared"

        /// <summary>
        /// Filled once per closed generic type by the static constructor; keys are unit symbols,
        /// compared case-sensitively by the dictionary's default comparer.
        /// </summary>
        protected static Dictionary<string, TMeasureUnit> Units;

        /// <summary>
        /// Stays null if no registered unit has factor 1 and offset 0, and ToString() without a
        /// unit then fails.
        /// </summary>
        protected static TMeasureUnit BaseUnit;

        /// <summary>
        /// Looks the symbol up with GetUnit, so an unknown symbol raises ApplicationException
        /// instead of returning a value.
        /// </summary>
        public double get_Value(string unit)
        {
            return GetUnit(unit).FromBaseunit(ValueSI);
        }

        public void set_Value(string unit, double value)
        {
            ValueSI = GetUnit(unit).ToBaseunit(value);
        }

        /// <summary>
        /// Compiled under the name Value, so its getter appears as get_Value with a unit parameter
        /// beside the string overload; MeasurementConverter finds it by that name through
        /// reflection.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Value")]
        public double this[TMeasureUnit unit]
        {
            get
            {
                return unit.FromBaseunit(ValueSI);
            }

            set
            {
                ValueSI = unit.ToBaseunit(value);
            }
        }

        public void SetValue(TMeasureUnit unit, double value)
        {
            this[unit] = value;
        }

        public static TMeasureType Create()
        {
            return new TMeasureType();
        }
        /// <summary>
        /// The number is stored as given, already in the base unit; the overloads with a unit
        /// convert first.
        /// </summary>
        public static TMeasureType Create(double value)
        {
            var ret = new TMeasureType();
            ret.ValueSI = value;
            return ret;
        }
        public static TMeasureType Create(double value, TMeasureUnit unit)
        {
            var ret = new TMeasureType();
            ret.ValueSI = unit.ToBaseunit(value);
            return ret;
        }

        public static TMeasureType Create(double value, string unit)
        {
            var ret = new TMeasureType();
            var u = GetUnit(unit);
            ret.ValueSI = u.ToBaseunit(value);
            return ret;
        }

        /// <summary>
        /// Gibt die erlaubte Maßeinheit für die enstprechende Messgröße zurück
        /// Die Maßeinheit muss in diesem Script definiert werden
        /// </summary>
        /// <param name="unit"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public static TMeasureUnit GetUnit(string unit)
        {
            // A null symbol makes ContainsKey throw ArgumentNullException before this check.
            if (!Units.ContainsKey(unit))
                throw new ApplicationException("Einheit \" " + unit + " \" ist für " + typeof(TMeasureUnit).Name + " nicht erlaubt");
            return Units[unit];
        }

        public static TMeasureUnit[] GetUnits()
        {
            // Count - 1 + 1 is just Count, and the order follows the dictionary's enumeration.
            var ret = new TMeasureUnit[Units.Values.Count - 1 + 1];
            Units.Values.CopyTo(ret, 0);
            return ret;
        }

        public static string[] GetUnitSymbols()
        {
            var ret = new string[Units.Values.Count - 1 + 1];
            int i = 0;
            foreach (var unit in Units.Values)
            {
                ret[i] = unit.Symbol;
                i += 1;
            }
            return ret;
        }

        /// <summary>
        /// Wandelt den übergebenen Text in die enstprechende Messgröße um.
        /// </summary>
        /// <param name="text">z.B "123 mm"</param>
        /// <returns>Werte Messgröße</returns>
        /// <remarks></remarks>
        public static TMeasureType Parse(string text)
        {
            try
            {
                // Wert = Zahl (+ Nachkommastellen + Trennzeichen + Nachkommastellen)
                var reg = new System.Text.RegularExpressions.Regex(@"-?\d+(,|\.)?\d*");

                // Falls vorhanden Leerzeichen entfernen
                text = text.Trim();

                // Zahl im String suchen
                Match match = reg.Match(text);

                // Wert und Einheit ermitteln
                string value = match.Value;
                // The unit is whatever follows the first match.Length characters, so the number
                // must open the text; "12,5 kN/m²" gives value "12,5" and unit "kN/m²", and "5mm"
                // works without a space.
                string unit = text.Substring(match.Length).Trim();


                // The comma is then replaced by a dot and parsed with the invariant culture, so
                // "12,5" and "12.5" both give 12.5; text without digits leaves an empty match that
                // fails in double.Parse.
                TMeasureType ret = new TMeasureType();

                // Rückgabewert ermitteln
                ret.ValueSI = GetUnit(unit).ToBaseunit(double.Parse(value.Replace(',', '.'), CultureInfo.InvariantCulture));

                return ret;

            }
            catch (Exception ex)
            {
                // Every failure, including an unknown symbol, a missing number or null text, is
                // rethrown as ApplicationException with the original as inner exception.
                throw new ApplicationException("Conversion of the strings " + text + " in the type " + typeof(TMeasureType).Name + " is not possible.", ex);
            }
        }

        /// <summary>
        /// Any exception from Parse becomes false, with result set to null.
        /// </summary>
        public static bool TryParse(string text, ref TMeasureType result)
        {
            try
            {
                result = Parse(text);
                return true;
            }
            catch (Exception ex)
            {
                result = default(TMeasureType);
                return false;
            }
        }

        /// <summary>
        /// The parameter BaseUnit hides the static field of the same name here. Zero returns
        /// directly without calling either unit; otherwise value is scaled by the ratio of both
        /// units' FromBaseunit results for the same input.
        /// </summary>
        public static double Convert(double value, TMeasureUnit BaseUnit, TMeasureUnit ToUnit)
        {
            if (value == 0d)
                return 0d;

            return value * ToUnit.FromBaseunit(value) / BaseUnit.FromBaseunit(value);
        }

        #endregion

        #region "Static Constructor"

        static MeasurementBase()
        {
            // Units Collection
            Units = new Dictionary<string, TMeasureUnit>();

            // Unit einlesen
            FieldInfo[] fields = typeof(TMeasureType).GetFields(BindingFlags.Static | BindingFlags.Public);

            // Only fields whose declared type is exactly TMeasureUnit are taken.
            foreach (FieldInfo field in fields)
            {
                if (field.FieldType == typeof(TMeasureUnit))
                {
                    TMeasureUnit unit = (TMeasureUnit) field.GetValue(null);
                    // Dictionary.Add throws on a repeated symbol, which inside a static
                    // constructor surfaces as TypeInitializationException on first use of the
                    // type.
                    Units.Add(unit.Symbol, unit);
                    // The first qualifying field in reflection order becomes the base unit; later
                    // ones with factor 1 are still registered.
                    if (BaseUnit == null & unit.Factor == 1d & unit.Offset == 0d)
                        BaseUnit = unit;
                }
            }
        }

        #endregion

        #region "Interface IComparable"

        /// <summary>
        /// Casts without a check: an argument of another type throws InvalidCastException and null
        /// throws NullReferenceException.
        /// </summary>
        public int CompareTo(object obj)
        {
            return mValueSI.CompareTo(((TMeasureType) obj).ValueSI);
        }

        public int CompareTo1(TMeasureType other)
        {
            return mValueSI.CompareTo(other.ValueSI);
        }

        int IComparable<TMeasureType>.CompareTo(TMeasureType other)
        {
            return CompareTo1(other);
        }

        #endregion

        #region "Overrides"

        /// <summary>
        /// Accepts any instance of the same closed base type and compares base values with exact
        /// double equality, so values reached by different conversions can differ in the last bits.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            else if (obj is MeasurementBase<TMeasureType, TMeasureUnit>)
                return mValueSI == ((MeasurementBase<TMeasureType, TMeasureUnit>) obj).ValueSI;
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Prints the stored value with the base unit's symbol, in the default double format of the
        /// current culture.
        /// </summary>
        public override string ToString()
        {
            return string.Format("{0} {1}", mValueSI, BaseUnit.Symbol);
        }

        public virtual string ToString(TMeasureUnit unit)
        {
            return ToString(unit, true);
        }
        public virtual string ToString(TMeasureUnit unit, bool showUnitSymbol)
        {
            if (showUnitSymbol)
                return string.Format("{0} {1}", this[unit], unit.Symbol);
            else
                return string.Format("{0}", this[unit]);
        }

        // Free Unit
        public virtual string ToString(string unit)
        {
            return (string.Format("{0} {1}", get_Value(unit), unit));
        }
        /// <summary>
        /// The format is spliced into the composite placeholder, e.g. "0.00" yields "{0:0.00} {1}"
        /// and 12.3 prints as "12.30" followed by the symbol.
        /// </summary>
        public virtual string ToString(TMeasureUnit unit, string numberformat)
        {
            return (string.Format("{0:" + numberformat + "} {1}", this[unit], unit.Symbol));
        }

        public virtual string ToString(string unit, string numberformat)
        {
            return string.Format("{0:" + numberformat + "} {1}", get_Value(unit), unit);
        }

        public virtual string ToString(TMeasureUnit unit, string numberformat, bool showUnitSymbol)
        {
            if (showUnitSymbol)
                return string.Format("{0:" + numberformat + "} {1}", this[unit], unit.Symbol);
            else
                return string.Format("{0:" + numberformat + "}", this[unit]);
        }

        #endregion

        #region "Operators"

        // Addition Operator
        public static TMeasureType operator +(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            // Each arithmetic operator builds a new instance of the concrete type from base
            // values, so operands read in different units still combine correctly.
            var ret = new TMeasureType();
            ret.ValueSI = op1.mValueSI + op2.mValueSI;
            return ret;
        }
        // Subtraction Operator
        public static TMeasureType operator -(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            var ret = new TMeasureType();
            ret.ValueSI = op1.mValueSI - op2.mValueSI;
            return ret;
        }
        // Multiplication Operator
        public static TMeasureType operator *(MeasurementBase<TMeasureType, TMeasureUnit> op1, double op2)
        {
            var ret = new TMeasureType();
            ret.ValueSI = op1.mValueSI * op2;
            return ret;
        }
        public static TMeasureType operator *(double op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            var ret = new TMeasureType();
            ret.ValueSI = op2.mValueSI * op1;
            return ret;
        }
        // Division Operator
        public static TMeasureType operator /(MeasurementBase<TMeasureType, TMeasureUnit> op1, double op2)
        {
            var ret = new TMeasureType();
            ret.ValueSI = op1.mValueSI / op2;
            return ret;
        }
        /// <summary>
        /// Dividing two quantities of the same type gives a plain ratio, e.g. 10 over 5 returns 2;
        /// a zero divisor follows double rules and gives infinity or NaN instead of throwing.
        /// </summary>
        public static double operator /(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            return op1.mValueSI / op2.mValueSI;
        }

        public static bool operator ==(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            // Uses is null rather than == to avoid calling this operator again; two nulls are
            // equal, one null is unequal, otherwise Equals decides.
            if (op1 is null ^ op2 is null)
                return false;
            else if (op1 is null & op2 is null)
                return true;
            else
                return op1.Equals(op2);
        }
        public static bool operator !=(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            if (op1 is null ^ op2 is null)
                return true;
            else if (op1 is null & op2 is null)
                return false;
            else
                return !op1.Equals(op2);
        }
        /// <summary>
        /// Ordering operators read both base values directly, so a null operand throws
        /// NullReferenceException.
        /// </summary>
        public static bool operator >(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            return op1.mValueSI > op2.mValueSI;
        }
        public static bool operator <(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            return op1.mValueSI < op2.mValueSI;
        }
        public static bool operator >=(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            return op1.mValueSI >= op2.mValueSI;
        }
        public static bool operator <=(MeasurementBase<TMeasureType, TMeasureUnit> op1, MeasurementBase<TMeasureType, TMeasureUnit> op2)
        {
            return op1.mValueSI <= op2.mValueSI;
        }


        #endregion
    }
}
