/*
 * Checks the printing code. The first test checks that margins set in mm reach a PrintDocument as
 * hundredths of an inch. The other tests check that a PageFrame counts rows across pages, draws
 * only the rows that belong to its current Page, and interprets inline tags. Drawn output is
 * checked by rendering onto a white A4-sized bitmap and measuring, within bands given in mm, where
 * the dark pixels start and end.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using NUnit.Framework;

namespace SellaVia.Tests
{
    public class PrintingTests
    {
        /// <summary>
        /// 96 px per inch over 25.4 mm per inch gives about 3.78 px per mm; the bitmap size and
        /// every pixel-to-mm conversion in Ink use this factor.
        /// </summary>
        private const float PixelsPerMm = 96f / 25.4f;

        private static PageFrame NewFrame()
        {
            var frame = new PageFrame();
            frame.Init(new Print_PHYSICAL(), new Font("Arial", 9));
            return frame;
        }

        /// <summary>Draws on a white A4 bitmap (96 dpi) and returns it.</summary>
        private static Bitmap Render(Action<Graphics> draw)
        {
            // 210 × 297 mm become 793 × 1122 pixels after truncation.
            var bitmap = new Bitmap((int)(210 * PixelsPerMm), (int)(297 * PixelsPerMm));
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                g.Clear(Color.White);
                draw(g);
            }
            return bitmap;
        }

        /// <summary>The left and right edge (mm) of the dark pixels in a band (mm), or null.</summary>
        private static float[] Ink(Bitmap bitmap, float top, float bottom)
        {
            float[] range = null;
            // The band edges are truncated to pixel rows, and each row is scanned across the full
            // width. A dark pixel at x = 189, for example, counts as 189 / 3.78 ≈ 50 mm.
            for (int y = (int)(top * PixelsPerMm); y < (int)(bottom * PixelsPerMm); y++)
                for (int x = 0; x < bitmap.Width; x++)
                    if (bitmap.GetPixel(x, y).GetBrightness() < 0.5f)
                    {
                        float mm = x / PixelsPerMm;
                        // The first dark pixel starts the range at its own position; each later
                        // dark pixel can only widen the minimum or the maximum.
                        range = range == null ? new[] { mm, mm } : new[] { System.Math.Min(range[0], mm), System.Math.Max(range[1], mm) };
                    }
            return range;
        }

        [Test]
        public void MarginsInMmReachTheDocumentInHundredthsOfAnInch()
        {
            var printer = new Print_PHYSICAL();
            printer.Margins.Left = 25;
            printer.Margins.Right = 10;
            printer.Margins.Top = 10;
            printer.Margins.Bottom = 20;
            var doc = new PrintDocument();
            doc.DefaultPageSettings.Margins = new Margins(0, 0, 0, 0);
            // The paper bounds are read before SetMarginBounds so the width and height lost to the
            // margins can be compared afterwards.
            Rectangle paper = doc.DefaultPageSettings.Bounds;

            // The conversion rounds to the nearest hundredth: 20 mm is 78.7 hundredths and becomes
            // 79, and 25 mm is 98.4 and becomes 98.
            printer.SetMarginBounds(doc);

            // Bounds is the paper less the margins; 25 mm = 98, 10 mm = 39, 20 mm = 79 hundredths.
            Rectangle bounds = doc.DefaultPageSettings.Bounds;
            Assert.That(new[] { bounds.Left, bounds.Top, paper.Width - bounds.Width, paper.Height - bounds.Height },
                Is.EqualTo(new[] { 98, 39, 98 + 39, 39 + 79 }));
        }

        [Test]
        public void RowsPastThePageEndGoToTheNextPage()
        {
            PageFrame frame = NewFrame();
            // On a fresh frame at row 0, the distance to the page end equals the rows per page,
            // which is the client height divided by the row height, truncated.
            int rowsPerPage = frame.RowDistanceToPageEnd;
            Assert.That(rowsPerPage, Is.EqualTo((int)(frame.ClientBound.Height / frame.HeightRow)));

            frame.Row = rowsPerPage - 1;
            // On the last row of page 1 the distance is 1. OutTextRow(false) then advances one row
            // onto the first row of page 2, where the full distance is back and Current.Y returns
            // to the client top.
            Assert.That(new[] { frame.PageOfRow(frame.Row), frame.RowDistanceToPageEnd }, Is.EqualTo(new[] { 1, 1 }));
            frame.OutTextRow(false);
            Assert.That(new[] { frame.PageOfRow(frame.Row), frame.RowDistanceToPageEnd }, Is.EqualTo(new[] { 2, rowsPerPage }));
            Assert.That(frame.Current.Y, Is.EqualTo(frame.ClientBound.Top));

            frame.Row += 3;
            // Row is rowsPerPage + 3, which is on page 2; NewPage jumps to the first row of the
            // next page, 2 * rowsPerPage.
            frame.NewPage();
            Assert.That(frame.Row, Is.EqualTo(2 * rowsPerPage));

            // A y below the page end lands on the next page.
            frame.SetRowAtCurrentY(frame.ClientBound.Bottom + 0.5f * frame.HeightRow);
            // After NewPage the row was on page 3, so a y half a row past the bottom is placed on
            // page 4.
            Assert.That(frame.PageOfRow(frame.Row), Is.EqualTo(4));
        }

        [Test]
        public void EachPageDrawsOnlyItsOwnRows()
        {
            PageFrame frame = NewFrame();
            int rowsPerPage = frame.RowDistanceToPageEnd;
            RectangleF client = frame.ClientBound;
            // Each render sets Page, restarts Row at 0 and writes rowsPerPage + 5 rows. Page 1 is
            // filled, while page 2 gets only the last five rows near its top, so its lower half
            // must stay blank.
            Func<int, Bitmap> page = p => Render(g =>
            {
                frame.Page = p;
                frame.Row = 0;
                for (int i = 0; i < rowsPerPage + 5; i++) frame.OutTextRow(g, "Zeile " + i);
            });

            using (Bitmap first = page(1))
            using (Bitmap second = page(2))
            {
                float middle = client.Top + client.Height / 2;
                // A 4 mm band at the client top must contain ink on both pages.
                Assert.That(Ink(first, client.Top, client.Top + 4), Is.Not.Null);
                Assert.That(Ink(first, middle, client.Bottom), Is.Not.Null);
                Assert.That(Ink(second, client.Top, client.Top + 4), Is.Not.Null);
                Assert.That(Ink(second, middle, client.Bottom), Is.Null);
            }
        }

        [Test]
        public void MarkupPlacesTabsAndHidesTags()
        {
            PageFrame frame = NewFrame();
            RectangleF client = frame.ClientBound;
            float row = frame.HeightRow;
            using (Bitmap bitmap = Render(g =>
            {
                // OutTextRowf interprets tags. TAB[50] starts the following W 50 mm from the
                // client left, and the BOLD tag prints only its W, which is less than 6 mm wide.
                // OutTextRow prints the same string literally, tags included, so its ink spans
                // more than 15 mm. Each call uses one row, which is why the bands are one row
                // apart.
                frame.OutTextRowf(g, "</TAB[50]/>W");
                frame.OutTextRowf(g, "</BOLD/W/>");
                frame.OutTextRow(g, "</BOLD/W/>");
            }))
            {
                float[] tab = Ink(bitmap, client.Top, client.Top + row);
                float[] bold = Ink(bitmap, client.Top + row, client.Top + 2 * row);
                float[] literal = Ink(bitmap, client.Top + 2 * row, client.Top + 3 * row);
                Assert.That(tab[0], Is.EqualTo(client.Left + 50).Within(1f));
                Assert.That(bold[1] - bold[0], Is.LessThan(6f));
                Assert.That(literal[1] - literal[0], Is.GreaterThan(15f));
            }
        }
    }
}
