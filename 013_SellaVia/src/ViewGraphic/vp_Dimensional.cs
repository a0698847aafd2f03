using System;
using System.Drawing;

namespace SellaVia.ViewGraphic
{
    /// <summary>
    /// Base of dimension elements. Their ticks and text have a constant size on the device, so their
    /// extent in world units (Height) depends on the viewport's current scale.
    /// </summary>
    [Serializable]
    public abstract class vp_DimensionalObject : vp_Object
    {
        /// <summary>Where the text goes.</summary>
        public enum eTextPortrayal
        {
            /// <summary>Parallel to the line, centred, on its outer side.</summary>
            JustifiedParallel,
            /// <summary>Across the line at its middle, on its outer side.</summary>
            Vertical,
            /// <summary>Across the line at its start point, on its outer side.</summary>
            VerticalOnStartPoint,
            /// <summary>Like JustifiedParallel; the text is followed by the length and its unit.</summary>
            UnitsFromProperties
        }

        /// <summary>Tick length and text gap in points, before MLFakt.</summary>
        internal const double TickPt = 3, GapPt = 1.5;

        protected vp_DimensionalObject(vp_Viewport viewport)
        {
            Viewport = viewport;
        }

        public eTextPortrayal TextPortrayal { get; set; } = eTextPortrayal.JustifiedParallel;

        /// <summary>Scales ticks, arrows and the gap between line and text.</summary>
        public double MLFakt { get; set; } = 1;

        /// <summary>Lets a parallel text that is longer than the line turn across it.</summary>
        public bool AllowAutoTextRotation { get; set; } = true;

        /// <summary>No tick or arrow at the start point.</summary>
        public bool LeftOpen { get; set; }

        /// <summary>No tick or arrow at the end point.</summary>
        public bool RightOpen { get; set; }

        /// <summary>Arrow heads instead of ticks.</summary>
        public bool WithArrow { get; set; }

        /// <summary>World height of the band taken by the line, its ticks and one text line.</summary>
        public double Height
        {
            get
            {
                if (Viewport == null) return 0;
                Font f = Viewport.Font;
                double line = f.SizeInPoints * f.FontFamily.GetLineSpacing(f.Style) / f.FontFamily.GetEmHeight(f.Style);
                return Viewport.PointsToWorld(MLFakt * (TickPt + GapPt) + line);
            }
        }
    }

    /// <summary>
    /// A dimension line drawn on the two given points, with ticks (or arrows) at the ends and its
    /// text on the outer side: right of the direction from the first to the second point.
    /// </summary>
    [Serializable]
    public class vp_Dimensional_Line : vp_DimensionalObject
    {
        private vp_Point _p1, _p2;
        private string _text;

        public vp_Dimensional_Line(vp_Viewport viewport) : base(viewport) { }

        /// <summary>
        /// The line from (x1, y1) to (x2, y2). An empty text shows the length in the viewport's
        /// SecondaryLMeasure.
        /// </summary>
        public void SetValue(double x1, double y1, double x2, double y2, string text)
        {
            _p1 = new vp_Point(x1, y1);
            _p2 = new vp_Point(x2, y2);
            _text = text;
        }

        internal string Label(vp_Viewport vp)
        {
            double length = System.Math.Sqrt(System.Math.Pow(_p2.X - _p1.X, 2) + System.Math.Pow(_p2.Y - _p1.Y, 2));
            string value = vp.LConv(length).ToString("0.##");
            if (TextPortrayal == eTextPortrayal.UnitsFromProperties) return _text + value + " " + vp.SecondaryLMeasure_Str;
            return string.IsNullOrEmpty(_text) ? value : _text;
        }

        internal override void Draw(Painter p)
        {
            if (_p1 == null) return;
            PointF a = p.P(_p1.X, _p1.Y), b = p.P(_p2.X, _p2.Y);
            double length = System.Math.Sqrt((b.X - a.X) * (b.X - a.X) + (b.Y - a.Y) * (b.Y - a.Y));
            float ux = length > 0 ? (float)((b.X - a.X) / length) : 1, uy = length > 0 ? (float)((b.Y - a.Y) / length) : 0;
            float nx = -uy, ny = ux; // outer side on the device
            float tick = p.Pt(MLFakt * TickPt), gap = p.Pt(MLFakt * GapPt);

            using (var pen = p.Pen(this))
            {
                p.G.DrawLine(pen, a, b);
                if (!LeftOpen) End(p, pen, a, -1, ux, uy, tick);
                if (!RightOpen) End(p, pen, b, 1, ux, uy, tick);
            }

            string label = Label(p.Vp);
            Font font = p.Vp.Font;
            double angle = System.Math.Atan2(-uy, ux) * 180 / System.Math.PI;
            bool across = TextPortrayal == eTextPortrayal.Vertical || TextPortrayal == eTextPortrayal.VerticalOnStartPoint
                || (AllowAutoTextRotation && p.G.MeasureString(label, font).Width > length);
            PointF at = TextPortrayal == eTextPortrayal.VerticalOnStartPoint ? a : new PointF((a.X + b.X) / 2, (a.Y + b.Y) / 2);
            at = new PointF(at.X + nx * (tick + gap), at.Y + ny * (tick + gap));
            if (across) angle += 90;
            angle = Readable(angle);
            // Text axes on the device: along (cos, -sin), downwards (sin, cos).
            double r = angle * System.Math.PI / 180;
            float alongX = (float)System.Math.Cos(r), alongY = (float)-System.Math.Sin(r);
            float downX = (float)System.Math.Sin(r), downY = (float)System.Math.Cos(r);
            StringAlignment h, v;
            if (across)
            {
                h = alongX * nx + alongY * ny >= 0 ? StringAlignment.Near : StringAlignment.Far;
                v = StringAlignment.Center;
            }
            else
            {
                h = StringAlignment.Center;
                v = downX * nx + downY * ny >= 0 ? StringAlignment.Near : StringAlignment.Far;
            }
            p.Text(label, font, at, angle, h, v, LineColor);
        }

        /// <summary>Angle in (-90°, 90°], so that no text stands on its head.</summary>
        private static double Readable(double angle)
        {
            while (angle > 90) angle -= 180;
            while (angle <= -90) angle += 180;
            return angle;
        }

        /// <summary>
        /// Arrow (pointing out of the line, side = -1 at the start, 1 at the end) or a cross stroke
        /// and a 45° slash at an end point; (ux, uy) is the line's device direction.
        /// </summary>
        private void End(Painter p, Pen pen, PointF at, int side, float ux, float uy, float tick)
        {
            if (WithArrow)
            {
                p.ArrowHead(this, at, side * ux, side * uy, 2 * tick, 0.6f * tick);
                return;
            }
            float nx = -uy, ny = ux;
            p.G.DrawLine(pen, at.X - nx * tick, at.Y - ny * tick, at.X + nx * tick, at.Y + ny * tick);
            float dx = (ux + nx) * 0.7f * tick, dy = (uy + ny) * 0.7f * tick;
            p.G.DrawLine(pen, at.X - dx, at.Y - dy, at.X + dx, at.Y + dy);
        }

        internal override void AddExtent(Extent e)
        {
            if (_p1 == null) return;
            e.Add(_p1.X, _p1.Y);
            e.Add(_p2.X, _p2.Y);
        }
    }
}
