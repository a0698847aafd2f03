/*
 * Converts text into a plain double in a given unit by reflection, for callers that hold only a
 * non-generic MeasurementUnit. A bare number is returned unchanged, as if already in that unit;
 * otherwise the quantity type is taken from the unit's generic argument, its static Parse reads
 * the text with its own unit, and the Value indexer getter converts the result into the requested
 * unit.
 */
using System;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using Microsoft.VisualBasic.CompilerServices;


namespace SellaVia.Measurement
{
    // Diese Klasse bietet dynamischen Zugriff auf die strukturierte Messgrößen
    // für Datenbindungen in Forms
    public class MeasurementConverter
    {
        /// <summary>
        /// Built once from the culture current when the class initializes, so a later change of
        /// culture leaves the pattern as it was; it matches an optional minus, digits and one
        /// optional separator, anchored at both ends.
        /// </summary>
        private static string ComparePattern = string.Format(@"^\-?\d+{0}?\d*$", Regex.Escape(Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator));
        private static Regex reg = new Regex(ComparePattern);

        public static double Parse(string value, MeasurementUnit unit)
        {
            value = value.Trim();

            // Prüfen ob der String nur Zahlen enthält und keine Messgröße
            if (reg.IsMatch(value))
                return Conversions.ToDouble(value);

            // Datentyp der gewollten Messgröße ermitteln
            Type measureType = unit.GetType().GetGenericArguments()[0];

            // Eine Instanz dieses Datentyps erstellen
            var measureObject = Activator.CreateInstance(measureType);

            // Methode zum konvertieren des Strings holen
            MethodInfo parse = measureObject.GetType().GetMethod("Parse", BindingFlags.Public | BindingFlags.Static | BindingFlags.FlattenHierarchy | BindingFlags.InvokeMethod);

            // String konvertieren
            string[] parameters = {value};
            object measure = null;

            try
            {
                // Invoke wraps exceptions from Parse in TargetInvocationException, which is
                // wrapped again here.
                measure = parse.Invoke(measureObject, parameters);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Conversion of the strings " + value + " in the type " + unit.Symbol + " is not possible.", ex);
            }

            // Nach get_Value Methode suchen um die Einheit zu wechseln
            MethodInfo[] methods = measure.GetType().GetMethods();

            foreach (MethodInfo method in methods)
            {
                // Name matching finds the indexer getter; the get_Value(string) overload is
                // skipped because its parameter type is string, not the unit's type.
                if (method.Name.Contains("get_Value"))
                {
                    foreach (ParameterInfo parameter in method.GetParameters())
                    {
                        if (unit.GetType() == parameter.ParameterType)
                        {
                            object[] param = {unit};
                            return Conversions.ToDouble(method.Invoke(measure, param));
                        }
                    }
                }
            }

            // Reached only if no getter takes the unit's type; the original text is then converted
            // as a number.
            return Conversions.ToDouble(value);
        }

        public static bool TryParse(string value, MeasurementUnit unit, ref double result)
        {
            try
            {
                result = Parse(value, unit);
                return true;
            }
            catch (Exception ex)
            {
                result = 0;
                return false;
            }
        }
    }
}
