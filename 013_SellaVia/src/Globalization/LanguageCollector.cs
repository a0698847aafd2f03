using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;

namespace SellaVia.Globalization
{
    /// <summary>
    /// Finds the languages the program is translated into: the cultures whose satellite resource
    /// assemblies (&lt;culture&gt;\*.resources.dll) lie beside the program.
    /// </summary>
    public class LanguageCollector
    {
        /// <summary>
        /// Which name of a culture is shown.
        /// </summary>
        public enum LanguageNameDisplay
        {
            NativeName,
            EnglishName,
            DisplayName
        }

        /// <summary>
        /// One item per culture with satellite resources beside the program, sorted by culture
        /// name. numberOfUnknown counts the resource folders whose name is no known culture.
        /// </summary>
        public CultureInfoDisplayItem[] GetLanguages(LanguageNameDisplay display, out int numberOfUnknown)
        {
            numberOfUnknown = 0;
            var items = new List<CultureInfoDisplayItem>();
            foreach (string directory in Directory.GetDirectories(AppDomain.CurrentDomain.BaseDirectory))
            {
                if (Directory.GetFiles(directory, "*.resources.dll").Length == 0) continue;
                CultureInfo culture;
                try
                {
                    culture = CultureInfo.GetCultureInfo(Path.GetFileName(directory));
                }
                catch (ArgumentException)
                {
                    numberOfUnknown++;
                    continue;
                }
                items.Add(new CultureInfoDisplayItem(culture, GetName(culture, display)));
            }
            items.Sort((a, b) => string.CompareOrdinal(a.CultureInfo.Name, b.CultureInfo.Name));
            return items.ToArray();
        }

        /// <summary>
        /// The 16×16 national flag of the culture's country; Nothing, as no flag images ship.
        /// </summary>
        public Image GetNationalFlag(CultureInfo culture)
        {
            return null;
        }

        private static string GetName(CultureInfo culture, LanguageNameDisplay display)
        {
            switch (display)
            {
                case LanguageNameDisplay.EnglishName: return culture.EnglishName;
                case LanguageNameDisplay.DisplayName: return culture.DisplayName;
                default: return culture.NativeName;
            }
        }
    }

    /// <summary>
    /// A culture with the name to show for it.
    /// </summary>
    public class CultureInfoDisplayItem
    {
        public CultureInfoDisplayItem(CultureInfo cultureInfo, string displayName)
        {
            CultureInfo = cultureInfo;
            DisplayName = displayName;
        }

        public CultureInfo CultureInfo { get; }

        public string DisplayName { get; }

        public override string ToString()
        {
            return DisplayName;
        }
    }
}
