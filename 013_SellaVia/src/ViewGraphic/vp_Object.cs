using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace SellaVia.ViewGraphic
{
    /// <summary>
    /// A point of the picture in world coordinates (mm, Y up). XDraw and YDraw are hints for the side
    /// on which a label of the point is drawn.
    /// </summary>
    [Serializable]
    public class vp_Point
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public int XDraw { get; set; }
        public int YDraw { get; set; }

        public vp_Point() { }

        public vp_Point(double x, double y)
        {
            X = x;
            Y = y;
        }

        /// <summary>A copy of the same runtime type.</summary>
        public vp_Point Clone()
        {
            return (vp_Point)MemberwiseClone();
        }
    }

    /// <summary>
    /// Line width of an element: Printer in mm on paper, Screen in pixels. A reference type, so that
    /// <c>x.LineWidth.Printer = 0.1</c> changes the element's width; <c>*</c> gives a new width.
    /// </summary>
    [Serializable]
    public class vp_LineWidth
    {
        public double Printer { get; set; } = 0.25;
        public float Screen { get; set; } = 1f;

        public static vp_LineWidth operator *(vp_LineWidth w, double f)
        {
            return new vp_LineWidth { Printer = w.Printer * f, Screen = (float)(w.Screen * f) };
        }
    }

    /// <summary>
    /// Base of every element of a vp_Picture: outline, fill and the viewport it is drawn through.
    /// A FillColor with alpha 0 means no fill; a Brush, if set, fills instead of FillColor.
    /// </summary>
    [Serializable]
    public abstract class vp_Object
    {
        [NonSerialized] private vp_Viewport _viewport;
        [NonSerialized] private Brush _brush;
        /// <summary>Drawing key inside the picture (see vp_Picture.ZOrder).</summary>
        internal int ZKey;

        public virtual vp_Viewport Viewport
        {
            get { return _viewport; }
            set { _viewport = value; }
        }

        public Color LineColor { get; set; } = Color.Black;
        public Color FillColor { get; set; } = Color.Transparent;
        public DashStyle LineStyle { get; set; } = DashStyle.Solid;
        public vp_LineWidth LineWidth { get; set; } = new vp_LineWidth();

        public Brush Brush
        {
            get { return _brush; }
            set { _brush = value; }
        }

        internal abstract void Draw(Painter p);

        internal abstract void AddExtent(Extent e);
    }

    /// <summary>Collects the world bounds of elements.</summary>
    internal sealed class Extent
    {
        public double MinX = double.MaxValue, MinY = double.MaxValue, MaxX = double.MinValue, MaxY = double.MinValue;

        public bool IsEmpty { get { return MinX > MaxX; } }

        public void Add(double x, double y)
        {
            MinX = System.Math.Min(MinX, x);
            MinY = System.Math.Min(MinY, y);
            MaxX = System.Math.Max(MaxX, x);
            MaxY = System.Math.Max(MaxY, y);
        }

        public RectangleF ToRectangle()
        {
            return IsEmpty ? RectangleF.Empty : new RectangleF((float)MinX, (float)MinY, (float)(MaxX - MinX), (float)(MaxY - MinY));
        }
    }

    /// <summary>
    /// Draws elements on a Graphics through a viewport: maps world points to device points and makes
    /// pens, brushes and texts with the viewport's fax and black-and-white options.
    /// </summary>
    internal sealed class Painter
    {
        public readonly Graphics G;
        public readonly vp_Viewport Vp;
        public readonly bool Printing;

        public Painter(Graphics g, vp_Viewport vp, bool printing)
        {
            G = g;
            Vp = vp;
            Printing = printing;
        }

        public PointF P(double x, double y)
        {
            return Vp.ToDevice(x, y);
        }

        /// <summary>Device length of a length given in typographic points.</summary>
        public float Pt(double points)
        {
            return (float)(points * Vp.UnitsPerPoint(Printing));
        }

        public Color Col(Color c)
        {
            return Vp.ColorBlackWhite && c.A != 0 ? SellaVia.Math.Geo.ConvertColorToBlackWhite(c) : c;
        }

        public Pen Pen(vp_Object o)
        {
            float w = Printing ? (float)(o.LineWidth.Printer / vp_Viewport.MillimetresPer(Vp.PrinterMeasure)) : o.LineWidth.Screen;
            if (Vp.OptimizedForFax) w *= 2;
            return new Pen(Col(o.LineColor), w) { DashStyle = o.LineStyle };
        }

        /// <summary>
        /// The fill of an element, or null: its Brush, else its FillColor. Fax output keeps hatch
        /// patterns but drops solid fills.
        /// </summary>
        public Brush Fill(vp_Object o)
        {
            var hatch = o.Brush as HatchBrush;
            if (hatch != null)
                return new HatchBrush(hatch.HatchStyle, Col(hatch.ForegroundColor), Col(hatch.BackgroundColor));
            if (Vp.OptimizedForFax) return null;
            var solid = o.Brush as SolidBrush;
            if (o.Brush != null && solid == null) return o.Brush;
            Color c = solid != null ? solid.Color : o.FillColor;
            return c.A == 0 ? null : new SolidBrush(Col(c));
        }

        /// <summary>Fills (if a fill is set) and outlines a closed world polygon.</summary>
        public void Polygon(vp_Object o, PointF[] pts)
        {
            if (pts.Length < 2) return;
            var fill = Fill(o);
            if (fill != null && pts.Length > 2)
            {
                G.FillPolygon(fill, pts);
                if (fill != o.Brush) fill.Dispose();
            }
            using (var pen = Pen(o)) G.DrawPolygon(pen, pts);
        }

        /// <summary>
        /// Draws a text at a device point, rotated by angleDeg counter-clockwise, aligned to the point
        /// by h (along the text) and v (across it; Far puts the text above the point).
        /// </summary>
        public void Text(string s, Font font, PointF at, double angleDeg, StringAlignment h, StringAlignment v, Color color)
        {
            if (string.IsNullOrEmpty(s) || font == null) return;
            var state = G.Save();
            if (Vp.TextPortrayal == vp_Viewport.eTextPortrayal.Raster)
                G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit;
            G.TranslateTransform(at.X, at.Y);
            G.RotateTransform((float)-angleDeg);
            SizeF size = G.MeasureString(s, font);
            float x = h == StringAlignment.Near ? 0 : h == StringAlignment.Center ? -size.Width / 2 : -size.Width;
            float y = v == StringAlignment.Near ? 0 : v == StringAlignment.Center ? -size.Height / 2 : -size.Height;
            using (var brush = new SolidBrush(Col(color))) G.DrawString(s, font, brush, x, y);
            G.Restore(state);
        }

        /// <summary>A filled arrow head with its tip at a device point, pointing along (dx, dy).</summary>
        public void ArrowHead(vp_Object o, PointF tip, double dx, double dy, float length, float halfWidth)
        {
            double n = System.Math.Sqrt(dx * dx + dy * dy);
            if (n == 0) return;
            float ux = (float)(dx / n), uy = (float)(dy / n);
            var pts = new[]
            {
                tip,
                new PointF(tip.X - ux * length - uy * halfWidth, tip.Y - uy * length + ux * halfWidth),
                new PointF(tip.X - ux * length + uy * halfWidth, tip.Y - uy * length - ux * halfWidth)
            };
            using (var b = new SolidBrush(Col(o.LineColor))) G.FillPolygon(b, pts);
        }
    }
}
