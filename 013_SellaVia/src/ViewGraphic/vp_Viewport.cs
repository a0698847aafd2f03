using System;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

[assembly: InternalsVisibleTo("SellaVia.Tests")]

namespace SellaVia.ViewGraphic
{
    /// <summary>
    /// Maps the world of a vp_Picture (mm, Y up) onto a device rectangle (pixels of a PictureBox, or
    /// the page units of a printer Graphics) with one uniform scale, the margins kept free and the
    /// world centred. The bound PictureBox paints the picture.
    /// </summary>
    public class vp_Viewport
    {
        /// <summary>How texts are rendered: Raster snaps their glyphs to the device grid.</summary>
        public enum eTextPortrayal
        {
            Horizontal,
            Raster
        }

        /// <summary>Length units.</summary>
        public enum eLongMeasure
        {
            mm,
            cm,
            dm,
            m
        }

        private PictureBox _pictureBox;
        private RectangleF _rect;
        private bool _rectSet;
        private float _marginX, _marginY;
        private double _scale = 1, _centreX, _centreY;
        private float _dpi = 96f;

        /// <summary>Set by the vp_Picture created on this viewport.</summary>
        internal vp_Picture Picture { get; set; }

        public Font Font { get; set; } = new Font("Arial", 7);
        public eTextPortrayal TextPortrayal { get; set; } = eTextPortrayal.Horizontal;
        /// <summary>Unit of the printer Graphics' page coordinates used by vp_Picture.Print.</summary>
        public eLongMeasure PrinterMeasure { get; set; } = eLongMeasure.mm;
        /// <summary>Unit in which lengths are shown (dimension texts, LConv).</summary>
        public eLongMeasure SecondaryLMeasure { get; set; } = eLongMeasure.mm;
        /// <summary>No solid fills and lines twice as strong.</summary>
        public bool OptimizedForFax { get; set; }
        /// <summary>All colours drawn as grey values.</summary>
        public bool ColorBlackWhite { get; set; }

        public string SecondaryLMeasure_Str
        {
            get { return SecondaryLMeasure.ToString(); }
        }

        /// <summary>Converts a world length (mm) into SecondaryLMeasure.</summary>
        public double LConv(double value)
        {
            return value / MillimetresPer(SecondaryLMeasure);
        }

        internal static double MillimetresPer(eLongMeasure unit)
        {
            switch (unit)
            {
                case eLongMeasure.cm: return 10;
                case eLongMeasure.dm: return 100;
                case eLongMeasure.m: return 1000;
                default: return 1;
            }
        }

        /// <summary>
        /// Binds the PictureBox that shows the picture: it paints it, refits on resize, and its mouse
        /// clicks feed MeasureDistance. The second control is not used.
        /// </summary>
        public void SetPictureControls(PictureBox pictureBox, Control other)
        {
            if (_pictureBox != null)
            {
                _pictureBox.Paint -= PictureBox_Paint;
                _pictureBox.Resize -= PictureBox_Resize;
                _pictureBox.MouseClick -= PictureBox_MouseClick;
            }
            _pictureBox = pictureBox;
            if (_pictureBox == null) return;
            _pictureBox.Paint += PictureBox_Paint;
            _pictureBox.Resize += PictureBox_Resize;
            _pictureBox.MouseClick += PictureBox_MouseClick;
        }

        /// <summary>Margins in device units, kept free on the left/right and top/bottom.</summary>
        public void SetMargin(int marginX, int marginY)
        {
            _marginX = marginX;
            _marginY = marginY;
        }

        /// <summary>
        /// The device rectangle (pixels on screen, page units when printing). The flag is not used.
        /// Until it is set, a 200 × 100 rectangle is assumed.
        /// </summary>
        public void Size(float x, float y, float width, float height, bool flag)
        {
            _rect = new RectangleF(x, y, width, height);
            _rectSet = true;
        }

        /// <summary>Takes the PictureBox's current size, fits the whole picture into it and redraws.</summary>
        public void ZoomAll()
        {
            if (_pictureBox != null)
                Size(0, 0, _pictureBox.ClientSize.Width, _pictureBox.ClientSize.Height, false);
            Refresh();
        }

        /// <summary>Fits the picture into the rectangle and redraws.</summary>
        public void Refresh()
        {
            if (Picture != null) Fit(Picture.GetExtent());
            if (_pictureBox != null) _pictureBox.Invalidate();
        }

        /// <summary>The device rectangle.</summary>
        internal RectangleF Rect
        {
            get { return _rectSet ? _rect : new RectangleF(0, 0, 200, 100); }
        }

        /// <summary>Device units per world mm.</summary>
        internal double Scale
        {
            get { return _scale; }
        }

        /// <summary>Chooses the largest uniform scale that puts the world bounds inside the margins.</summary>
        internal void Fit(Extent world)
        {
            if (world.IsEmpty) return;
            RectangleF r = Rect;
            double w = r.Width - 2 * _marginX, h = r.Height - 2 * _marginY;
            double ww = world.MaxX - world.MinX, wh = world.MaxY - world.MinY;
            double s = double.MaxValue;
            if (ww > 0 && w > 0) s = w / ww;
            if (wh > 0 && h > 0) s = System.Math.Min(s, h / wh);
            if (s < double.MaxValue) _scale = s;
            _centreX = (world.MinX + world.MaxX) / 2;
            _centreY = (world.MinY + world.MaxY) / 2;
        }

        internal PointF ToDevice(double x, double y)
        {
            RectangleF r = Rect;
            return new PointF((float)(r.X + r.Width / 2 + (x - _centreX) * _scale),
                              (float)(r.Y + r.Height / 2 - (y - _centreY) * _scale));
        }

        internal vp_Point ToWorld(PointF p)
        {
            RectangleF r = Rect;
            return new vp_Point(_centreX + (p.X - r.X - r.Width / 2) / _scale,
                                _centreY - (p.Y - r.Y - r.Height / 2) / _scale);
        }

        /// <summary>
        /// Device units per typographic point: printer units when printing or when no PictureBox is
        /// bound, screen pixels otherwise.
        /// </summary>
        internal double UnitsPerPoint(bool printing)
        {
            if (printing || _pictureBox == null) return 25.4 / 72.0 / MillimetresPer(PrinterMeasure);
            return _dpi / 72.0;
        }

        /// <summary>World length of a length given in points on the device the picture is shown on.</summary>
        internal double PointsToWorld(double points)
        {
            return points * UnitsPerPoint(false) / _scale;
        }

        private void PictureBox_Paint(object sender, PaintEventArgs e)
        {
            _dpi = e.Graphics.DpiY;
            if (Picture != null) Picture.Draw(e.Graphics, false);
        }

        private void PictureBox_Resize(object sender, EventArgs e)
        {
            ZoomAll();
        }

        private void PictureBox_MouseClick(object sender, MouseEventArgs e)
        {
            if (Picture != null && e.Button == MouseButtons.Left)
                Picture.MeasureDistance.Click(ToWorld(e.Location), (Control.ModifierKeys & Keys.Control) != 0);
        }
    }

    /// <summary>A viewport for three-dimensional pictures; callers only test for the type.</summary>
    public class vp_Viewport3D : vp_Viewport
    {
    }
}
