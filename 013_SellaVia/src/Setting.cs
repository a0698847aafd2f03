using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Xml;

namespace SellaVia
{
    /// <summary>
    /// The user's settings: a process-wide store of text values by section and key, kept in an XML
    /// file in the user's application-data folder. SetValue changes memory only; Save writes the
    /// file. Sections may be paths such as "PartsListWizard\Tables".
    /// </summary>
    public static class Setting
    {
        private const string DefaultProfile = "Default";

        private static readonly Dictionary<string, Dictionary<string, string>> mSections =
            new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);

        private static string mFileName;

        /// <summary>
        /// Reads the settings of a profile, replacing those in memory. An empty path means the
        /// default folder (application data\SellaVia\&lt;program&gt;); another path is the folder
        /// or the .xml file to use. A missing file gives an empty store.
        /// </summary>
        public static void Load(string path, string profile)
        {
            mFileName = GetFileName(path, profile);
            mSections.Clear();
            if (!File.Exists(mFileName)) return;

            var doc = new XmlDocument();
            doc.Load(mFileName);
            foreach (XmlNode section in doc.DocumentElement.SelectNodes("Section"))
            {
                string sectionName = section.Attributes["name"]?.Value ?? "";
                foreach (XmlNode entry in section.SelectNodes("Value"))
                {
                    string key = entry.Attributes["key"]?.Value;
                    if (key != null) Store(sectionName, key, entry.Attributes["value"]?.Value ?? "");
                }
            }
        }

        /// <summary>
        /// Writes all settings to the file of the last Load (the default profile if none).
        /// </summary>
        public static void Save()
        {
            string fileName = mFileName ?? GetFileName("", DefaultProfile);
            Directory.CreateDirectory(Path.GetDirectoryName(fileName));

            var doc = new XmlDocument();
            XmlElement root = doc.CreateElement("Settings");
            doc.AppendChild(root);
            foreach (KeyValuePair<string, Dictionary<string, string>> section in mSections)
            {
                XmlElement sectionNode = doc.CreateElement("Section");
                sectionNode.SetAttribute("name", section.Key);
                foreach (KeyValuePair<string, string> entry in section.Value)
                {
                    XmlElement valueNode = doc.CreateElement("Value");
                    valueNode.SetAttribute("key", entry.Key);
                    valueNode.SetAttribute("value", entry.Value);
                    sectionNode.AppendChild(valueNode);
                }
                root.AppendChild(sectionNode);
            }
            doc.Save(fileName);
        }

        /// <summary>
        /// The stored text, or defaultValue when the key is missing.
        /// </summary>
        public static object GetValue(string section, string key, object defaultValue)
        {
            string text;
            return TryGet(section, key, out text) ? text : defaultValue;
        }

        /// <summary>
        /// The stored text converted to T (numbers in the invariant culture, enums by name), or
        /// defaultValue when the key is missing or the text does not convert.
        /// </summary>
        public static T GetValue<T>(string section, string key, T defaultValue)
        {
            string text;
            object value;
            if (TryGet(section, key, out text)
                && ValueConverter.TryConvert(text, typeof(T), CultureInfo.InvariantCulture, CultureInfo.CurrentCulture, out value))
            {
                return (T)value;
            }
            return defaultValue;
        }

        /// <summary>
        /// Sets the value in memory; Nothing removes the key.
        /// </summary>
        public static void SetValue(string section, string key, string value)
        {
            if (value == null)
            {
                Dictionary<string, string> entries;
                if (mSections.TryGetValue(section, out entries)) entries.Remove(key);
            }
            else
            {
                Store(section, key, value);
            }
        }

        /// <summary>
        /// Sets the value in memory as text (numbers in the invariant culture).
        /// </summary>
        public static void SetValue<T>(string section, string key, T value)
        {
            SetValue(section, key, value == null ? null : Convert.ToString(value, CultureInfo.InvariantCulture));
        }

        private static bool TryGet(string section, string key, out string text)
        {
            Dictionary<string, string> entries;
            text = null;
            return mSections.TryGetValue(section, out entries) && entries.TryGetValue(key, out text);
        }

        private static void Store(string section, string key, string value)
        {
            Dictionary<string, string> entries;
            if (!mSections.TryGetValue(section, out entries))
            {
                entries = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                mSections.Add(section, entries);
            }
            entries[key] = value;
        }

        private static string GetFileName(string path, string profile)
        {
            if (string.IsNullOrEmpty(profile)) profile = DefaultProfile;
            if (string.IsNullOrEmpty(path))
            {
                Assembly program = Assembly.GetEntryAssembly();
                path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                    "SellaVia", program != null ? program.GetName().Name : "SellaVia");
            }
            else if (string.Equals(Path.GetExtension(path), ".xml", StringComparison.OrdinalIgnoreCase))
            {
                return path;
            }
            return Path.Combine(path, profile + ".xml");
        }
    }
}
