using System.Collections.Generic;
using System.Globalization;

namespace SellaVia.Globalization
{
    /// <summary>
    /// Culture helpers for the registration.
    /// </summary>
    public static class CultureUtils
    {
        // International dialling codes of the countries the program serves.
        private static readonly Dictionary<string, string> CountryIDs = new Dictionary<string, string>
        {
            { "DE", "49" }, { "AT", "43" }, { "CH", "41" }, { "IT", "39" }, { "NL", "31" }, { "PL", "48" }
        };

        /// <summary>
        /// The registration's country ID (the dialling code) of the culture's country; "49"
        /// (Germany) for Nothing, a neutral culture or another country.
        /// </summary>
        public static string GetSoftRegCountryID(CultureInfo culture)
        {
            string id;
            if (culture == null || culture.IsNeutralCulture || culture.Name.Length == 0) return "49";
            return CountryIDs.TryGetValue(new RegionInfo(culture.Name).TwoLetterISORegionName, out id) ? id : "49";
        }
    }
}
