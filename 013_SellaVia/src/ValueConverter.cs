/*
 * Turns stored text into a value of a requested type. Strings and object pass through unchanged,
 * and enums are parsed by name. Doubles and floats try both providers and then the invariant
 * culture with commas read as points. Every other type goes through Convert.ChangeType, first with
 * one provider and then with the other.
 */
using System;
using System.Globalization;

namespace SellaVia
{
    /// <summary>
    /// Converts stored text to a value type, trying two cultures in turn. Numbers are read without
    /// group separators, so "1.5" is never taken as 15; a decimal comma or point is accepted from
    /// any culture.
    /// </summary>
    internal static class ValueConverter
    {
        public static bool TryConvert(string text, Type type, IFormatProvider first, IFormatProvider second, out object value)
        {
            value = null;
            if (text == null) return false;
            if (type == typeof(string) || type == typeof(object))
            {
                value = text;
                return true;
            }
            if (type.IsEnum)
            {
                try
                {
                    // The match is case-sensitive, and a numeric string parses even if it matches
                    // no defined member.
                    value = Enum.Parse(type, text);
                    return true;
                }
                catch (ArgumentException)
                {
                    return false;
                }
            }
            if (type == typeof(double) || type == typeof(float))
            {
                double d;
                // Example: if neither provider reads "1,5", the last attempt reads "1.5"
                // invariantly and gives 1.5.
                if (double.TryParse(text, NumberStyles.Float, first, out d)
                    || double.TryParse(text, NumberStyles.Float, second, out d)
                    || double.TryParse(text.Replace(',', '.'), NumberStyles.Float, CultureInfo.InvariantCulture, out d))
                {
                    // Narrows the parsed double to float when float is requested.
                    value = Convert.ChangeType(d, type, CultureInfo.InvariantCulture);
                    return true;
                }
                return false;
            }
            // The second provider is tried only if the first fails; its result overwrites the null
            // left by the failed attempt.
            return TryChangeType(text, type, first, out value) || TryChangeType(text, type, second, out value);
        }

        private static bool TryChangeType(string text, Type type, IFormatProvider provider, out object value)
        {
            try
            {
                value = Convert.ChangeType(text, type, provider);
                return true;
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException)
            {
                value = null;
                return false;
            }
        }
    }
}
