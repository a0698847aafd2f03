using System.Globalization;
using System.Text;
using System.Xml;

namespace SellaVia.XML
{
    /// <summary>
    /// Helpers for the XML fragments of the project file: one element per value, the value(s) in
    /// attributes. A VB module, so that VB reaches its members as XML.ValueString (through the
    /// namespace) and, after Imports SellaVia.XML, unqualified.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class XMLFunctions
    {
        /// <summary>
        /// Returns &lt;name value="…"/&gt; with the value XML-escaped.
        /// </summary>
        public static string ValueString(string name, string value)
        {
            return ValueString(name, new[] { "value", value });
        }

        /// <summary>
        /// Returns &lt;name a1="v1" a2="v2" …/&gt;; attributes holds name/value pairs, the values
        /// are XML-escaped (line breaks included, so free text reads back unchanged).
        /// </summary>
        public static string ValueString(string name, string[] attributes)
        {
            var sb = new StringBuilder("<").Append(name);
            for (int i = 0; i + 1 < attributes.Length; i += 2)
            {
                sb.Append(' ').Append(attributes[i]).Append("=\"").Append(Escape(attributes[i + 1])).Append('"');
            }
            return sb.Append("/>").ToString();
        }

        /// <summary>
        /// The attribute (name case-sensitive) of the node converted to T, read in the current
        /// culture and else the invariant one. Gives defaultValue when the node or attribute is
        /// missing or the text does not convert.
        /// </summary>
        public static T GetAttributes<T>(XmlNode node, string attribute, T defaultValue)
        {
            string text = GetText(node, attribute);
            object value;
            if (text != null && ValueConverter.TryConvert(text, typeof(T), CultureInfo.CurrentCulture, CultureInfo.InvariantCulture, out value))
            {
                return (T)value;
            }
            return defaultValue;
        }

        /// <summary>
        /// The enum member named in the node's attribute, or defaultValue when the node or
        /// attribute is missing or names no member.
        /// </summary>
        public static T ParseEnum<T>(XmlNode node, string attribute, T defaultValue) where T : struct
        {
            T value;
            string text = GetText(node, attribute);
            return text != null && System.Enum.TryParse(text, out value) ? value : defaultValue;
        }

        /// <summary>
        /// As ParseEnum(node, attribute, defaultValue), for the child element childName of parent.
        /// </summary>
        public static T ParseEnum<T>(XmlNode parent, string childName, string attribute, T defaultValue) where T : struct
        {
            return ParseEnum(parent?.SelectSingleNode(childName), attribute, defaultValue);
        }

        private static string GetText(XmlNode node, string attribute)
        {
            XmlAttribute attr = node?.Attributes?[attribute];
            return attr?.Value;
        }

        private static string Escape(string text)
        {
            if (string.IsNullOrEmpty(text)) return "";
            var sb = new StringBuilder(text.Length);
            foreach (char c in text)
            {
                switch (c)
                {
                    case '&': sb.Append("&amp;"); break;
                    case '<': sb.Append("&lt;"); break;
                    case '>': sb.Append("&gt;"); break;
                    case '"': sb.Append("&quot;"); break;
                    case '\'': sb.Append("&apos;"); break;
                    case '\r': sb.Append("&#xD;"); break;
                    case '\n': sb.Append("&#xA;"); break;
                    case '\t': sb.Append("&#x9;"); break;
                    default: sb.Append(c); break;
                }
            }
            return sb.ToString();
        }
    }
}
