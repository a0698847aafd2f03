using System;
using System.Reflection;

namespace SellaVia
{
    /// <summary>
    /// Describes an enum member (or other element). For enum members shown in the program the
    /// text is a resource key; see GetDescription.
    /// </summary>
    [AttributeUsage(AttributeTargets.All)]
    public class DescriptionAttribute : Attribute
    {
        public DescriptionAttribute(string text)
        {
            Text = text;
        }

        public string Text { get; }

        /// <summary>
        /// The text of the member's DescriptionAttribute, or value.ToString() when it has none.
        /// </summary>
        public static string GetDescription(Enum value)
        {
            FieldInfo field = value.GetType().GetField(value.ToString());
            var attribute = field == null ? null : (DescriptionAttribute)GetCustomAttribute(field, typeof(DescriptionAttribute), false);
            return attribute != null ? attribute.Text : value.ToString();
        }
    }
}
