using System;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace SellaVia.Windows
{
    /// <summary>
    /// Text box for a number. Keystrokes that would not leave a number of ValueType are refused;
    /// Value follows the text and setting Value rewrites the text.
    /// </summary>
    public class NumEditNL : TextBox
    {
        /// <summary>Kind of number the box takes.</summary>
        public enum EditType
        {
            /// <summary>A real number, not negative.</summary>
            positiv,
            /// <summary>
            /// Any text (the program's position name and comment boxes); Value holds its number when
            /// the text reads as one.
            /// </summary>
            real,
            /// <summary>Any whole number.</summary>
            integer,
            /// <summary>A length: a real number, not negative.</summary>
            Length,
            /// <summary>A count: a whole number, not negative.</summary>
            Count
        }

        private double value;
        private bool settingValue;

        /// <summary>Kind of number the box takes; it decides which keystrokes are refused.</summary>
        public EditType ValueType { get; set; } = EditType.real;

        /// <summary>The number shown; 0 while the text is empty or not a number.</summary>
        public double Value
        {
            get => value;
            set
            {
                settingValue = true;
                try
                {
                    Text = value.ToString(CultureInfo.CurrentCulture);
                }
                finally
                {
                    settingValue = false;
                }
                this.value = value;
            }
        }

        /// <summary>Value converted to T, e.g. GetValue(Of Integer)() for a count.</summary>
        public T GetValue<T>()
        {
            return (T)Convert.ChangeType(value, typeof(T), CultureInfo.CurrentCulture);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!settingValue)
            {
                double parsed;
                value = double.TryParse(Text, NumberStyles.Float, CultureInfo.CurrentCulture, out parsed) ? parsed : 0.0;
            }
            base.OnTextChanged(e);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (!char.IsControl(e.KeyChar))
            {
                int start = System.Math.Min(SelectionStart, TextLength);
                int length = System.Math.Min(SelectionLength, TextLength - start);
                string text = Text.Remove(start, length).Insert(start, e.KeyChar.ToString());
                if (!IsNumberStart(text)) e.Handled = true;
            }
            base.OnKeyPress(e);
        }

        /// <summary>
        /// Whether text is a number of ValueType or the start of one ("", "-", "3," …): a sign only
        /// for integer, a decimal separator only for positiv and Length; real takes any text.
        /// </summary>
        private bool IsNumberStart(string text)
        {
            if (ValueType == EditType.real) return true;
            NumberFormatInfo format = CultureInfo.CurrentCulture.NumberFormat;
            bool signed = ValueType == EditType.integer;
            bool whole = ValueType == EditType.integer || ValueType == EditType.Count;
            string pattern = "^" + (signed ? "(" + Regex.Escape(format.NegativeSign) + ")?" : "") + "[0-9]*" +
                             (whole ? "" : "(" + Regex.Escape(format.NumberDecimalSeparator) + "[0-9]*)?") + "$";
            return Regex.IsMatch(text, pattern);
        }
    }
}
