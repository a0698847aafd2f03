/*
 * Checks a viewport that maps world coordinates in mm into a device rectangle. The mapping uses
 * one scale for both axes, margins, centring, and a y axis pointing up. It also checks that a
 * picture prints its elements through that mapping in z-order. TallPicture builds the shared
 * setup, and the printed results are checked by reading bitmap pixels.
 */
using System.Drawing;
using NUnit.Framework;
using SellaVia.ViewGraphic;

namespace SellaVia.Tests
{
    public class ViewGraphicTests
    {
        /// <summary>A 100 × 400 mm rectangle in a 200 × 100 device rectangle at (10, 20) with 10 margins.</summary>
        private static vp_Picture TallPicture(out vp_Rectangle rect)
        {
            var vp = new vp_Viewport();
            var picture = new vp_Picture(vp);
            vp.SetMargin(10, 10);
            vp.Size(10, 20, 200, 100, false);
            rect = new vp_Rectangle();
            picture.Add(rect);
            rect.SetValue(100, 400, 0, 0);
            // Reset is called after the rectangle has its 100 × 400 size; the device coordinates
            // asserted in the tests are those of this extent.
            picture.Reset();
            return picture;
        }

        private static bool DarkNear(Bitmap bmp, int x, int y)
        {
            for (int dx = -1; dx <= 1; dx++)
                for (int dy = -1; dy <= 1; dy++)
                    if (bmp.GetPixel(x + dx, y + dy).GetBrightness() < 0.5f) return true;
            return false;
        }

        [Test]
        public void ViewportFitsBoundsWithUniformScaleMarginsAndYUp()
        {
            var vp = TallPicture(out _).Viewport;

            // The height limits: 80 px for 400 mm gives 0.2 px/mm on both axes, centred in x.
            PointF topLeft = vp.ToDevice(0, 400), bottomRight = vp.ToDevice(100, 0);
            Assert.That(topLeft.X, Is.EqualTo(100).Within(1e-3));
            Assert.That(topLeft.Y, Is.EqualTo(30).Within(1e-3));
            Assert.That(bottomRight.X, Is.EqualTo(120).Within(1e-3));
            Assert.That(bottomRight.Y, Is.EqualTo(110).Within(1e-3));
        }

        [Test]
        public void PrintDrawsOutlinesWhereTheViewportMapsThem()
        {
            var picture = TallPicture(out _);
            var line = new vp_Line();
            picture.Add(line);
            line.SetValue(0, 0, 100, 400);
            using (var bmp = new Bitmap(220, 140))
            {
                using (var g = Graphics.FromImage(bmp))
                {
                    g.Clear(Color.White);
                    picture.Print(g);
                }
                // The diagonal runs from (100, 110) to (120, 30) and passes through (110, 70).
                // DarkNear searches a 3 × 3 block so a line one pixel off still counts. The point
                // (104, 45) lies inside the outline, away from the diagonal, which crosses y = 45
                // near x = 116.
                Assert.That(DarkNear(bmp, 100, 70), Is.True, "left edge");
                Assert.That(DarkNear(bmp, 110, 30), Is.True, "top edge");
                Assert.That(DarkNear(bmp, 120, 90), Is.True, "right edge");
                Assert.That(DarkNear(bmp, 110, 70), Is.True, "diagonal");
                Assert.That(DarkNear(bmp, 104, 45), Is.False, "inside");
                Assert.That(DarkNear(bmp, 90, 70), Is.False, "outside");
            }
        }

        [Test]
        public void ZOrderDecidesWhichElementIsDrawnLast()
        {
            var picture = TallPicture(out var red);
            red.FillColor = Color.Red;
            var blue = new vp_Rectangle { FillColor = Color.Blue };
            picture.Add(blue);
            blue.SetValue(0, 0, 100, 200);
            using (var bmp = new Bitmap(220, 140))
            using (var g = Graphics.FromImage(bmp))
            {
                picture.Print(g);
                // Pixel (110, 100) maps back to world point (50, 50), which lies inside both
                // rectangles; blue was added later and is drawn over red.
                Assert.That(bmp.GetPixel(110, 100).ToArgb(), Is.EqualTo(Color.Blue.ToArgb()));

                // ZOrder is assignable; raising red above blue makes red drawn last. The bitmap is
                // not cleared, so the second print paints over the first.
                picture.ZOrder(red) = picture.ZOrder(blue) + 1;
                picture.Print(g);
                Assert.That(bmp.GetPixel(110, 100).ToArgb(), Is.EqualTo(Color.Red.ToArgb()));
            }
        }
    }
}
