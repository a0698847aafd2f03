using System;
using System.Collections.Generic;
using System.Drawing;

namespace SellaVia.ViewGraphic
{
    /// <summary>
    /// A line load: a trapezoid standing on the line from (x, y) to (x + length, y) whose ordinates
    /// are |q1| and |q2| scaled so that the larger one is hMax, with arrows onto the line (away from
    /// it where q is negative) and the values at both ends. The whole is turned by angle about (x, y).
    /// </summary>
    [Serializable]
    public class vp_TrapezoidalLoad : vp_Object
    {
        private double _x, _y, _length, _h1, _h2, _angle, _q1, _q2;
        private string _text1, _text2;
        private bool _set;

        public vp_TrapezoidalLoad(vp_Viewport viewport)
        {
            Viewport = viewport;
        }

        public void SetValue(double x, double y, double length, double hMax, double angle, string text1, string text2, double q1, double q2)
        {
            double max = System.Math.Max(System.Math.Abs(q1), System.Math.Abs(q2));
            _x = x;
            _y = y;
            _length = length;
            _h1 = max > 0 ? hMax * System.Math.Abs(q1) / max : 0;
            _h2 = max > 0 ? hMax * System.Math.Abs(q2) / max : 0;
            _angle = angle;
            _text1 = string.IsNullOrEmpty(text1) ? q1.ToString("0.##") : text1;
            _text2 = string.IsNullOrEmpty(text2) ? q2.ToString("0.##") : text2;
            _q1 = q1;
            _q2 = q2;
            _set = true;
        }

        /// <summary>World point at distance s along the load and height h above its line.</summary>
        private vp_Point At(double s, double h)
        {
            double a = _angle * System.Math.PI / 180, c = System.Math.Cos(a), n = System.Math.Sin(a);
            return new vp_Point(_x + s * c - h * n, _y + s * n + h * c);
        }

        private vp_Point[] Outline()
        {
            return new[] { At(0, 0), At(_length, 0), At(_length, _h2), At(0, _h1) };
        }

        internal override void Draw(Painter p)
        {
            if (!_set) return;
            p.Polygon(this, Array.ConvertAll(Outline(), c => p.P(c.X, c.Y)));
            float head = p.Pt(5), half = p.Pt(2);
            double hMax = System.Math.Max(_h1, _h2);
            int n = hMax > 0 ? (int)System.Math.Min(30, System.Math.Max(1, System.Math.Round(2 * _length / hMax))) : 1;
            using (var pen = p.Pen(this))
            {
                for (int i = 0; i <= n; i++)
                {
                    double t = (double)i / n, h = _h1 + (_h2 - _h1) * t, q = _q1 + (_q2 - _q1) * t;
                    if (h <= 0) continue;
                    PointF onLine = p.P(At(t * _length, 0).X, At(t * _length, 0).Y);
                    PointF top = p.P(At(t * _length, h).X, At(t * _length, h).Y);
                    p.G.DrawLine(pen, top, onLine);
                    if (q >= 0) p.ArrowHead(this, onLine, onLine.X - top.X, onLine.Y - top.Y, head, half);
                    else p.ArrowHead(this, top, top.X - onLine.X, top.Y - onLine.Y, head, half);
                }
            }
            vp_Point t1 = At(0, _h1), t2 = At(_length, _h2);
            p.Text(_text1, p.Vp.Font, p.P(t1.X, t1.Y), _angle, StringAlignment.Near, StringAlignment.Far, LineColor);
            p.Text(_text2, p.Vp.Font, p.P(t2.X, t2.Y), _angle, StringAlignment.Far, StringAlignment.Far, LineColor);
        }

        internal override void AddExtent(Extent e)
        {
            if (!_set) return;
            foreach (var c in Outline()) e.Add(c.X, c.Y);
        }
    }

    /// <summary>
    /// A point load: an arrow with its head at (x, y) and its tail length away in the direction
    /// angleDeg (90 = tail above), labelled at the tail with the text or, if it is empty, the value.
    /// </summary>
    [Serializable]
    public class vp_PointLoad : vp_Object
    {
        private vp_Point _head, _tail;
        private string _label;

        public vp_PointLoad(vp_Viewport viewport)
        {
            Viewport = viewport;
        }

        /// <summary>The last argument is not drawn.</summary>
        public void SetValue(double x, double y, double length, double angleDeg, string text, double value, double extra)
        {
            double a = angleDeg * System.Math.PI / 180;
            _head = new vp_Point(x, y);
            _tail = new vp_Point(x + length * System.Math.Cos(a), y + length * System.Math.Sin(a));
            _label = string.IsNullOrEmpty(text) ? value.ToString("0.##") : text;
        }

        internal override void Draw(Painter p)
        {
            if (_head == null) return;
            PointF head = p.P(_head.X, _head.Y), tail = p.P(_tail.X, _tail.Y);
            using (var pen = p.Pen(this)) p.G.DrawLine(pen, tail, head);
            p.ArrowHead(this, head, head.X - tail.X, head.Y - tail.Y, p.Pt(6), p.Pt(2.5));
            bool above = tail.Y <= head.Y;
            p.Text(_label, p.Vp.Font, tail, 0, StringAlignment.Center, above ? StringAlignment.Far : StringAlignment.Near, LineColor);
        }

        internal override void AddExtent(Extent e)
        {
            if (_head == null) return;
            e.Add(_head.X, _head.Y);
            e.Add(_tail.X, _tail.Y);
        }
    }

    /// <summary>
    /// A filled block arrow from its tail at (x, y), length long in the direction angleDeg. Its
    /// shaft and head widths are fixed parts of the length.
    /// </summary>
    [Serializable]
    public class vp_PolygonArrow : vp_Object
    {
        private vp_Point[] _outline;

        public vp_PolygonArrow(vp_Viewport viewport)
        {
            Viewport = viewport;
            FillColor = Color.Black;
        }

        public void SetValue(double x, double y, double length, double angleDeg)
        {
            double a = angleDeg * System.Math.PI / 180, c = System.Math.Cos(a), s = System.Math.Sin(a);
            double shaft = 0.1 * length, head = 0.25 * length, neck = 0.65 * length;
            // Outline in arrow coordinates (along, across), turned into the direction.
            var local = new List<double[]>
            {
                new[] { 0, -shaft }, new[] { neck, -shaft }, new[] { neck, -head }, new[] { length, 0 },
                new[] { neck, head }, new[] { neck, shaft }, new[] { 0, shaft }
            };
            _outline = local.ConvertAll(q => new vp_Point(x + q[0] * c - q[1] * s, y + q[0] * s + q[1] * c)).ToArray();
        }

        internal override void Draw(Painter p)
        {
            if (_outline == null) return;
            p.Polygon(this, Array.ConvertAll(_outline, c => p.P(c.X, c.Y)));
        }

        internal override void AddExtent(Extent e)
        {
            if (_outline == null) return;
            foreach (var c in _outline) e.Add(c.X, c.Y);
        }
    }
}
