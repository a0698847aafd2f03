/*
 * Paints a label with one subscript. The text is split at its single underscore into body, index
 * word and rest. The three runs are measured, placed as one block by TextAlign and Padding, and
 * drawn side by side, with the index in a font three quarters the size and lowered. Texts that
 * don't fit this pattern are painted by Label itself.
 */
using System.Drawing;
using System.Windows.Forms;

namespace SellaVia.Windows
{
    /// <summary>
    /// Label for a symbol with an index: in a one-line text with a single "_", the word after it
    /// (up to the next space) is drawn smaller and lowered, e.g. "h_1 [cm]". Other texts are drawn
    /// as a plain Label draws them.
    /// </summary>
    public class IndexLabel : Label
    {
        protected override void OnPaint(PaintEventArgs e)
        {
            string text = Text ?? "";
            int mark = text.IndexOf('_');
            int end = mark < 0 ? -1 : text.IndexOf(' ', mark);
            if (end < 0) end = text.Length;
            // Falls back to Label's painting when the "_" is first or appears twice, when a space
            // or the end follows it directly, or when the text has a line break; "h_", "a_b_c" and
            // "h_ x" all fall back.
            if (mark <= 0 || mark != text.LastIndexOf('_') || end == mark + 1 || text.IndexOf('\n') >= 0)
            {
                base.OnPaint(e);
                return;
            }

            string body = text.Substring(0, mark);
            // For "h_1 [cm]": mark is 1 and end is 3, so body is "h", index is "1" and rest is "
            // [cm]".
            string index = text.Substring(mark + 1, end - mark - 1);
            string rest = text.Substring(end);
            const TextFormatFlags flags = TextFormatFlags.NoPadding | TextFormatFlags.NoPrefix;
            Color color = Enabled ? ForeColor : SystemColors.GrayText;
            using (var small = new Font(Font.FontFamily, Font.Size * 0.75f, Font.Style, Font.Unit))
            {
                Graphics g = e.Graphics;
                int w1 = TextRenderer.MeasureText(g, body, Font, Size.Empty, flags).Width;
                int w2 = TextRenderer.MeasureText(g, index, small, Size.Empty, flags).Width;
                int w3 = TextRenderer.MeasureText(g, rest, Font, Size.Empty, flags).Width;
                int width = w1 + w2 + w3;
                // The block is a third of the small font's height taller than one normal line,
                // leaving room for the lowered index.
                int height = Font.Height + small.Height / 3;
                Rectangle area = ClientRectangle;
                area = new Rectangle(area.Left + Padding.Left, area.Top + Padding.Top,
                                     area.Width - Padding.Horizontal, area.Height - Padding.Vertical);

                int x = area.Left;
                if ((TextAlign & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0)
                    x += (area.Width - width) / 2;
                else if ((TextAlign & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0)
                    x += area.Width - width;
                int y = area.Top;
                if ((TextAlign & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0)
                    y += (area.Height - height) / 2;
                else if ((TextAlign & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0)
                    y += area.Height - height;

                TextRenderer.DrawText(g, body, Font, new Point(x, y), color, flags);
                // The index's top sits two thirds of its own height above the normal line's
                // bottom, so its lower third hangs into the extra height counted above.
                TextRenderer.DrawText(g, index, small, new Point(x + w1, y + Font.Height - small.Height * 2 / 3), color, flags);
                TextRenderer.DrawText(g, rest, Font, new Point(x + w1 + w2, y), color, flags);
            }
        }
    }
}
