using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.Text;
using SellaVia.Common;

namespace SellaVia
{
    /// <summary>
    /// The frame of a printed page (border, header with logo, address and project data, footer
    /// with position and page number) and a row layout in mm that pages by itself. Row counts the
    /// rows through the whole document, page after page; text is drawn only while its row lies on
    /// <see cref="Page"/>. So the same drawing code runs once for every page, and each run draws
    /// that page's rows only.
    /// </summary>
    /// <remarks>
    /// Markup of <see cref="OutTextRowf"/>: <c>&lt;/TAB[n]/&gt;</c> moves to n mm right of the
    /// client area's left edge; <c>&lt;/UNL/text/&gt;</c> underlines, <c>&lt;/BOLD/text/&gt;</c>
    /// (any case) sets bold, <c>&lt;/bot/text/&gt;</c> sets text low and small (subscript) and
    /// <c>&lt;/sym/text/&gt;</c> prints letters as the Symbol font shows them (r → ρ). Tags nest.
    /// </remarks>
    public class PageFrame
    {
        private const float HeaderHeight = 24f;
        private const float FooterHeight = 8f;
        private const float Gap = 2f;
        private const string Latin = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ";
        private const string Greek = "αβχδεφγηιϕκλμνοπθρστυϖωξψζΑΒΧΔΕΦΓΗΙϑΚΛΜΝΟΠΘΡΣΤΥςΩΞΨΖ";

        private static readonly StringFormat Typographic = CreateTypographic();

        private Font _font = new Font("Arial", 9);
        private RectangleF _frame;
        private RectangleF _client;
        private float _heightRow = 1f;
        private int _rowsPerPage = 1;
        private int _cursorRow = int.MinValue;
        private float _cursorX;

        /// <summary>The page being drawn, from 1.</summary>
        public int Page { get; set; } = 1;

        /// <summary>The row counter through the whole document; row 0 is the first row of page 1.</summary>
        public int Row { get; set; }

        /// <summary>The logo in the header's top left corner.</summary>
        public Bitmap LogoBitmap { get; set; }

        /// <summary>The project whose building project, designer and number the header shows.</summary>
        public IStructureProject Data_Project { get; set; }

        /// <summary>The maker's address block, below the logo.</summary>
        public string TextDALNONO_LANLADEX { get; set; } = string.Empty;

        /// <summary>Extra text in the middle of the footer.</summary>
        public string AddInfo { get; set; } = string.Empty;

        /// <summary>Draws images grey and the watermark grey instead of red.</summary>
        public bool ColorBlackWhite { get; set; }

        /// <summary>The text laid diagonally over the page by <see cref="OutTextWatermark"/>.</summary>
        public string WaterMarkText { get; set; } = string.Empty;

        /// <summary>Whether <see cref="OutTextWatermark"/> draws.</summary>
        public bool WaterMarkVisible { get; set; }

        /// <summary>The height of one row in mm, the line height of the font.</summary>
        public float HeightRow
        {
            get { return _heightRow; }
        }

        /// <summary>The area in mm inside the frame, between header and footer, that rows fill.</summary>
        public RectangleF ClientBound
        {
            get { return _client; }
        }

        /// <summary>The left edge and the top of the current row in mm, on that row's page.</summary>
        public PointF Current
        {
            get { return new PointF(_client.Left, _client.Top + (Row - FirstRow(PageOfRow(Row))) * _heightRow); }
        }

        /// <summary>The rows from the current one to the end of its page.</summary>
        public int RowDistanceToPageEnd
        {
            get { return FirstRow(PageOfRow(Row) + 1) - Row; }
        }

        /// <summary>
        /// Takes the frame from the printer's margins and the row height from the font (the
        /// previous font when none is given), and sets Row to 0.
        /// </summary>
        public void Init(Print_PHYSICAL p, Font font = null)
        {
            if (font != null) _font = font;
            _frame = p.MarginBounds;
            _client = new RectangleF(_frame.Left + Gap, _frame.Top + HeaderHeight + Gap,
                _frame.Width - 2 * Gap, _frame.Height - HeaderHeight - FooterHeight - 2 * Gap);
            _heightRow = _font.GetHeight(25.4f);
            _rowsPerPage = System.Math.Max(1, (int)(_client.Height / _heightRow));
            Row = 0;
        }

        /// <summary>The page (from 1) on which a row lies.</summary>
        public int PageOfRow(int row)
        {
            return (int)System.Math.Floor((double)row / _rowsPerPage) + 1;
        }

        /// <summary>Moves Row to the first row of the next page.</summary>
        public void NewPage()
        {
            Row = FirstRow(PageOfRow(Row) + 1);
        }

        /// <summary>Moves Row to the first row that starts at or below y (mm) on the current row's page.</summary>
        public void SetRowAtCurrentY(float y)
        {
            Row = FirstRow(PageOfRow(Row)) + (int)System.Math.Ceiling((y - _client.Top) / _heightRow - 0.001f);
        }

        /// <summary>Leaves an empty row: Row moves on by one.</summary>
        /// <param name="newLine">Not read; callers pass False (or a row count) for a blank row.</param>
        public void OutTextRow(bool newLine)
        {
            Row++;
        }

        /// <summary>Writes plain text at the current row, after text written before on that row.</summary>
        /// <param name="newLine">False keeps the row, so that the next text follows on it.</param>
        public void OutTextRow(Graphics g, string text, bool newLine = true)
        {
            Out(g, text, false, newLine);
        }

        /// <summary>Writes text with markup (see the class remarks) at the current row.</summary>
        /// <param name="newLine">False keeps the row, so that the next text follows on it.</param>
        public void OutTextRowf(Graphics g, string text, bool newLine = true)
        {
            Out(g, text, true, newLine);
        }

        /// <summary>
        /// Writes text over as many rows as it needs, broken at spaces to the client width and at
        /// line breaks (an empty line gives an empty row); each row is format applied to its text.
        /// </summary>
        /// <param name="format">Markup with {0} for a row's text, e.g. "&lt;/BOLD/{0}/&gt;".</param>
        public void OutTextMultiRowf(Graphics g, string text, string format = "{0}")
        {
            foreach (string paragraph in (text ?? string.Empty).Replace("\r\n", "\n").Split('\n'))
            {
                string line = string.Empty;
                foreach (string word in paragraph.Split(' '))
                {
                    string longer = line.Length == 0 ? word : line + " " + word;
                    if (line.Length > 0 && Layout(g, string.Format(format, longer), true, _client.Left, 0f, false) > _client.Right)
                    {
                        OutTextRowf(g, string.Format(format, line));
                        line = word;
                    }
                    else
                    {
                        line = longer;
                    }
                }
                OutTextRowf(g, string.Format(format, line));
            }
        }

        /// <summary>
        /// Draws the frame: border, header (logo, address, project data) and footer (position text
        /// on the left, additional info in the middle, page on the right).
        /// </summary>
        public void Draw(Graphics g, string pageText, string posText)
        {
            Millimeter(g);
            float headerBottom = _frame.Top + HeaderHeight;
            float footerTop = _frame.Bottom - FooterHeight;
            using (var pen = new Pen(Color.Black, 0.3f))
            {
                g.DrawRectangle(pen, _frame.X, _frame.Y, _frame.Width, _frame.Height);
                g.DrawLine(pen, _frame.Left, headerBottom, _frame.Right, headerBottom);
                g.DrawLine(pen, _frame.Left, footerTop, _frame.Right, footerTop);
            }

            float x = _frame.Left + Gap;
            float y = _frame.Top + Gap;
            if (LogoBitmap != null)
            {
                DrawImage(g, LogoBitmap, new RectangleF(x, y, 40f, 9f), true);
            }

            using (var small = new Font(_font.FontFamily, 7f))
            using (var header = new Font(_font.FontFamily, 8f))
            using (var format = new StringFormat { LineAlignment = StringAlignment.Center })
            {
                DrawText(g, TextDALNONO_LANLADEX ?? string.Empty, small, Brushes.Black,
                    new RectangleF(x, y + 10f, 65f, headerBottom - y - 10f), null);

                IStructureProject project = Data_Project;
                string[] labels = { "Projekt:", string.Empty, string.Empty, "Aufsteller:", string.Empty, "Projekt-Nr.:" };
                string[] values =
                {
                    Line(project?.BP, 0), Line(project?.BP, 1), Line(project?.BP, 2),
                    Line(project?.Adr, 0), Line(project?.Adr, 1), project?.PrNr ?? string.Empty
                };
                float lineHeight = header.GetHeight(25.4f);
                for (int i = 0; i < labels.Length; i++)
                {
                    float top = y + i * lineHeight;
                    DrawText(g, labels[i], header, Brushes.Black, new RectangleF(_frame.Left + 72f, top, 20f, lineHeight), format);
                    DrawText(g, values[i], header, Brushes.Black, new RectangleF(_frame.Left + 92f, top, _frame.Width - 94f, lineHeight), format);
                }

                var footer = new RectangleF(x, footerTop, _frame.Width - 2 * Gap, FooterHeight);
                DrawText(g, posText ?? string.Empty, header, Brushes.Black, footer, format);
                format.Alignment = StringAlignment.Center;
                DrawText(g, AddInfo ?? string.Empty, header, Brushes.Black, footer, format);
                format.Alignment = StringAlignment.Far;
                DrawText(g, "Seite " + pageText, header, Brushes.Black, footer, format);
            }
        }

        /// <summary>
        /// Draws an image into dest (mm) on whatever page is drawn; grey when ColorBlackWhite.
        /// </summary>
        /// <param name="keepAspectRatio">True fits the image into dest unstretched and centred.</param>
        public void DrawImage(Graphics g, Image img, RectangleF dest, bool keepAspectRatio)
        {
            Millimeter(g);
            if (keepAspectRatio)
            {
                float scale = System.Math.Min(dest.Width / img.Width, dest.Height / img.Height);
                var size = new SizeF(img.Width * scale, img.Height * scale);
                dest = new RectangleF(dest.X + (dest.Width - size.Width) / 2, dest.Y + (dest.Height - size.Height) / 2, size.Width, size.Height);
            }
            if (!ColorBlackWhite)
            {
                g.DrawImage(img, dest);
                return;
            }
            var grey = new ColorMatrix(new[]
            {
                new[] { 0.3f, 0.3f, 0.3f, 0f, 0f },
                new[] { 0.59f, 0.59f, 0.59f, 0f, 0f },
                new[] { 0.11f, 0.11f, 0.11f, 0f, 0f },
                new[] { 0f, 0f, 0f, 1f, 0f },
                new[] { 0f, 0f, 0f, 0f, 1f }
            });
            using (var attributes = new ImageAttributes())
            {
                attributes.SetColorMatrix(grey);
                var corners = new[] { dest.Location, new PointF(dest.Right, dest.Top), new PointF(dest.Left, dest.Bottom) };
                g.DrawImage(img, corners, new RectangleF(0, 0, img.Width, img.Height), GraphicsUnit.Pixel, attributes);
            }
        }

        /// <summary>
        /// Lays WaterMarkText large and translucent along the client area's diagonal, when
        /// WaterMarkVisible.
        /// </summary>
        public void OutTextWatermark(Graphics g)
        {
            if (!WaterMarkVisible || string.IsNullOrEmpty(WaterMarkText)) return;
            Millimeter(g);
            double diagonal = System.Math.Sqrt(_client.Width * _client.Width + _client.Height * _client.Height);
            float angle = (float)(System.Math.Atan2(_client.Height * g.DpiY, _client.Width * g.DpiX) * 180 / System.Math.PI);
            float size;
            using (var probe = new Font(_font.FontFamily, 40f, FontStyle.Bold))
            {
                size = (float)(40f * 0.8 * diagonal / TextWidth(g, WaterMarkText, probe, Typographic));
            }
            Color color = ColorBlackWhite ? Color.FromArgb(70, Color.Gray) : Color.FromArgb(70, Color.Red);
            using (var center = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
            using (var large = new Font(_font.FontFamily, size, FontStyle.Bold))
            using (var brush = new SolidBrush(color))
            {
                var state = g.Save();
                SizeF k;
                using (Font font = TextFont(g, large, out k))
                {
                    g.TranslateTransform((_client.Left + _client.Width / 2) * k.Width, (_client.Top + _client.Height / 2) * k.Height);
                    g.RotateTransform(-angle);
                    g.DrawString(WaterMarkText, font, brush, 0f, 0f, center);
                }
                g.Restore(state);
                Millimeter(g);
            }
        }

        /// <summary>Sets the graphics to draw in mm.</summary>
        internal static void Millimeter(Graphics g)
        {
            g.PageUnit = GraphicsUnit.Millimeter;
            g.PageScale = 1f;
        }

        /// <summary>
        /// Draws text into a box given in mm. The text is laid out in device units (see
        /// <see cref="TextFont"/>), because libgdiplus (Mono) takes text positions, boxes and
        /// sizes as device units whatever the page unit; GDI+ gives the same result this way.
        /// </summary>
        internal static void DrawText(Graphics g, string text, Font font, Brush brush, RectangleF box, StringFormat format)
        {
            SizeF k;
            using (Font f = TextFont(g, font, out k))
            {
                g.DrawString(text, f, brush, new RectangleF(box.X * k.Width, box.Y * k.Height, box.Width * k.Width, box.Height * k.Height), format);
            }
            Millimeter(g);
        }

        /// <summary>The width of text in mm, measured in the units of <see cref="DrawText"/>.</summary>
        internal static float TextWidth(Graphics g, string text, Font font, StringFormat format)
        {
            SizeF k;
            using (Font f = TextFont(g, font, out k))
            {
                float width = g.MeasureString(text, f, PointF.Empty, format).Width;
                Millimeter(g);
                return width / k.Width;
            }
        }

        /// <summary>
        /// Sets the graphics to lay text out in the device's units, and gives how many of them make
        /// a mm and a copy of the font to draw in them. These are pixels (DpiX, DpiY) on a bitmap,
        /// a preview and a printer under GDI+. Mono's printer surface (libgdiplus PostScript, the
        /// one surface without a visible clip) reports the printer's DpiX, but its unit is the
        /// point of 1/72 inch: it takes text positions as points, clips text boxes in the page
        /// unit (so text is drawn with the page unit Point) and sizes fonts at 96 dpi as on a
        /// bitmap (so the font is made 72/96 as large).
        /// </summary>
        private static Font TextFont(Graphics g, Font font, out SizeF unitsPerMm)
        {
            g.PageUnit = GraphicsUnit.Pixel;
            if (!g.IsVisibleClipEmpty)
            {
                unitsPerMm = new SizeF(g.DpiX / 25.4f, g.DpiY / 25.4f);
                return (Font)font.Clone();
            }
            g.PageUnit = GraphicsUnit.Point;
            unitsPerMm = new SizeF(72f / 25.4f, 72f / 25.4f);
            return new Font(font.FontFamily, font.Size * 72f / 96f, font.Style, font.Unit);
        }

        private int FirstRow(int page)
        {
            return (page - 1) * _rowsPerPage;
        }

        private static string Line(string[] lines, int i)
        {
            return lines != null && i < lines.Length ? lines[i] ?? string.Empty : string.Empty;
        }

        /// <summary>Writes at the current row, drawing only when the row lies on Page.</summary>
        private void Out(Graphics g, string text, bool markup, bool newLine)
        {
            if (_cursorRow != Row)
            {
                _cursorRow = Row;
                _cursorX = _client.Left;
            }
            _cursorX = Layout(g, text ?? string.Empty, markup, _cursorX, Current.Y, PageOfRow(Row) == Page);
            if (newLine) Row++;
        }

        /// <summary>Lays text out from x on the row at y, drawing it if asked; returns where it ends.</summary>
        private float Layout(Graphics g, string text, bool markup, float x, float y, bool draw)
        {
            Millimeter(g);
            var tags = new List<string>();
            var run = new StringBuilder();
            int i = 0;
            while (i < text.Length)
            {
                int slash = markup && string.CompareOrdinal(text, i, "</", 0, 2) == 0 ? text.IndexOf('/', i + 2) : -1;
                if (slash > 0)
                {
                    x = Flush(g, run, tags, x, y, draw);
                    string tag = text.Substring(i + 2, slash - i - 2).Trim().ToUpperInvariant();
                    if (tag.StartsWith("TAB[", StringComparison.Ordinal))
                    {
                        x = _client.Left + float.Parse(tag.Substring(4).TrimEnd(']'), CultureInfo.InvariantCulture);
                        i = slash + 2;
                    }
                    else
                    {
                        tags.Add(tag);
                        i = slash + 1;
                    }
                }
                else if (markup && tags.Count > 0 && string.CompareOrdinal(text, i, "/>", 0, 2) == 0)
                {
                    x = Flush(g, run, tags, x, y, draw);
                    tags.RemoveAt(tags.Count - 1);
                    i += 2;
                }
                else
                {
                    run.Append(text[i]);
                    i++;
                }
            }
            return Flush(g, run, tags, x, y, draw);
        }

        /// <summary>Draws the collected run in the style of the open tags and empties it.</summary>
        private float Flush(Graphics g, StringBuilder run, List<string> tags, float x, float y, bool draw)
        {
            if (run.Length == 0) return x;
            string s = run.ToString();
            run.Clear();

            var style = FontStyle.Regular;
            if (tags.Contains("BOLD")) style |= FontStyle.Bold;
            if (tags.Contains("UNL")) style |= FontStyle.Underline;
            bool low = tags.Contains("BOT");
            if (tags.Contains("SYM"))
            {
                var greek = new StringBuilder(s.Length);
                foreach (char c in s)
                {
                    int k = Latin.IndexOf(c);
                    greek.Append(k < 0 ? c : Greek[k]);
                }
                s = greek.ToString();
            }

            using (var font = new Font(_font.FontFamily, low ? _font.Size * 0.75f : _font.Size, style))
            {
                float width = TextWidth(g, s, font, Typographic);
                if (draw)
                {
                    DrawText(g, s, font, Brushes.Black, new RectangleF(x, low ? y + _heightRow * 0.35f : y, width + 1f, 2 * _heightRow), Typographic);
                }
                return x + width;
            }
        }

        private static StringFormat CreateTypographic()
        {
            var format = (StringFormat)StringFormat.GenericTypographic.Clone();
            format.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.NoWrap;
            return format;
        }
    }
}
