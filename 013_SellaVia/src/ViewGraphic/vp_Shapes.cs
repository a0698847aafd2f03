using System;
using System.Collections.Generic;
using System.Drawing;

namespace SellaVia.ViewGraphic
{
    /// <summary>Base of the area elements (rectangle, circle, polygon).</summary>
    [Serializable]
    public abstract class vp_AreaBasis : vp_Object
    {
        /// <summary>Symbols of rectangular areas, passed on as an integer kind.</summary>
        public enum eRectangleSymbol
        {
            /// <summary>Zig-zag hatched band: fill only, no border.</summary>
            Hatch_ZigZig = 16
        }
    }

    /// <summary>A straight line between two world points.</summary>
    [Serializable]
    public class vp_Line : vp_Object
    {
        private vp_Point _p1, _p2;

        public void SetValue(double x1, double y1, double x2, double y2)
        {
            _p1 = new vp_Point(x1, y1);
            _p2 = new vp_Point(x2, y2);
        }

        public void SetValue(vp_Point p1, vp_Point p2)
        {
            SetValue(p1.X, p1.Y, p2.X, p2.Y);
        }

        internal override void Draw(Painter p)
        {
            if (_p1 == null) return;
            using (var pen = p.Pen(this)) p.G.DrawLine(pen, p.P(_p1.X, _p1.Y), p.P(_p2.X, _p2.Y));
        }

        internal override void AddExtent(Extent e)
        {
            if (_p1 == null) return;
            e.Add(_p1.X, _p1.Y);
            e.Add(_p2.X, _p2.Y);
        }
    }

    /// <summary>An axis-parallel rectangle given by two opposite corners.</summary>
    [Serializable]
    public class vp_Rectangle : vp_AreaBasis
    {
        private vp_Point[] _corners;

        /// <summary>Two opposite corners, in any order; (x1, y1) becomes Point(0).</summary>
        public void SetValue(double x1, double y1, double x2, double y2)
        {
            _corners = new[] { new vp_Point(x1, y1), new vp_Point(x2, y1), new vp_Point(x2, y2), new vp_Point(x1, y2) };
        }

        /// <summary>Corner (x, y) and size (width, height); z and depth are not drawn.</summary>
        public void SetValueC(double x, double y, double z, double width, double height, double depth)
        {
            SetValue(x, y, x + width, y + height);
        }

        /// <summary>Corner i (0 to 3) in the order (x1,y1), (x2,y1), (x2,y2), (x1,y2).</summary>
        public vp_Point Point(int i)
        {
            return _corners == null ? new vp_Point() : _corners[i].Clone();
        }

        internal override void Draw(Painter p)
        {
            if (_corners == null) return;
            p.Polygon(this, Array.ConvertAll(_corners, c => p.P(c.X, c.Y)));
        }

        internal override void AddExtent(Extent e)
        {
            if (_corners == null) return;
            foreach (var c in _corners) e.Add(c.X, c.Y);
        }
    }

    /// <summary>A circle given by its centre and radius in world units.</summary>
    [Serializable]
    public class vp_Circle : vp_AreaBasis
    {
        private double _r = -1;

        public vp_Point MPoint { get; } = new vp_Point();

        public void SetValue(double xm, double ym, double r)
        {
            MPoint.X = xm;
            MPoint.Y = ym;
            _r = r;
        }

        internal override void Draw(Painter p)
        {
            if (_r < 0) return;
            PointF c = p.P(MPoint.X, MPoint.Y);
            float r = (float)(_r * p.Vp.Scale);
            var fill = p.Fill(this);
            if (fill != null)
            {
                p.G.FillEllipse(fill, c.X - r, c.Y - r, 2 * r, 2 * r);
                if (fill != Brush) fill.Dispose();
            }
            using (var pen = p.Pen(this)) p.G.DrawEllipse(pen, c.X - r, c.Y - r, 2 * r, 2 * r);
        }

        internal override void AddExtent(Extent e)
        {
            if (_r < 0) return;
            e.Add(MPoint.X - _r, MPoint.Y - _r);
            e.Add(MPoint.X + _r, MPoint.Y + _r);
        }
    }

    /// <summary>
    /// A closed outline built as a path: NewPoint places a point, NewPointDelta steps from the
    /// last one, CreateCurve bends around a centre.
    /// </summary>
    [Serializable]
    public class vp_Polygon : vp_AreaBasis
    {
        private readonly List<vp_Point> _points = new List<vp_Point>();

        public void NewPoint(double x, double y)
        {
            _points.Add(new vp_Point(x, y));
        }

        public void NewPointDelta(double dx, double dy)
        {
            vp_Point last = _points.Count > 0 ? _points[_points.Count - 1] : new vp_Point();
            NewPoint(last.X + dx, last.Y + dy);
        }

        /// <summary>
        /// An arc about the centre at the last point + (dcx, dcy), sweeping angleDeg (positive =
        /// counter-clockwise), as segments straight pieces.
        /// </summary>
        public void CreateCurve(double dcx, double dcy, double angleDeg, int segments)
        {
            vp_Point last = _points.Count > 0 ? _points[_points.Count - 1] : new vp_Point();
            double cx = last.X + dcx, cy = last.Y + dcy;
            double r = System.Math.Sqrt(dcx * dcx + dcy * dcy);
            double start = System.Math.Atan2(-dcy, -dcx);
            int n = System.Math.Max(1, segments);
            for (int i = 1; i <= n; i++)
            {
                double a = start + angleDeg * System.Math.PI / 180 * i / n;
                NewPoint(cx + r * System.Math.Cos(a), cy + r * System.Math.Sin(a));
            }
        }

        internal override void Draw(Painter p)
        {
            p.Polygon(this, _points.ConvertAll(c => p.P(c.X, c.Y)).ToArray());
        }

        internal override void AddExtent(Extent e)
        {
            foreach (var c in _points) e.Add(c.X, c.Y);
        }
    }

    /// <summary>
    /// A text at a world point with a constant size on the device, aligned to the point and turned
    /// by Angle_DEG (counter-clockwise). Without its own font it uses the viewport's. Its colour is
    /// LineColor.
    /// </summary>
    [Serializable]
    public class vp_Text : vp_Object
    {
        private vp_Point _at;
        private string _text;
        private Font _font;

        public StringAlignment HorizontalAlignment { get; set; }
        public StringAlignment VerticalAlignment { get; set; }
        public double Angle_DEG { get; set; }

        public void SetValue(double x, double y, string text)
        {
            _at = new vp_Point(x, y);
            _text = text;
        }

        public void SetValue(double x, double y, string text, Font font)
        {
            SetValue(x, y, text);
            _font = font;
        }

        internal override void Draw(Painter p)
        {
            if (_at == null) return;
            p.Text(_text, _font ?? p.Vp.Font, p.P(_at.X, _at.Y), Angle_DEG, HorizontalAlignment, VerticalAlignment, LineColor);
        }

        internal override void AddExtent(Extent e)
        {
            if (_at != null) e.Add(_at.X, _at.Y);
        }
    }

    /// <summary>
    /// An element made of child elements, drawn in the order they were added. The children get the
    /// part's viewport, now and whenever it changes.
    /// </summary>
    [Serializable]
    public class vp_PartPicture : vp_Object
    {
        private readonly List<vp_Object> _items = new List<vp_Object>();

        public override vp_Viewport Viewport
        {
            get { return base.Viewport; }
            set
            {
                base.Viewport = value;
                foreach (var item in _items) item.Viewport = value;
            }
        }

        public void Add(vp_Object item)
        {
            if (item == null || _items.Contains(item)) return;
            _items.Add(item);
            item.Viewport = Viewport;
        }

        public void Clear()
        {
            _items.Clear();
        }

        internal override void Draw(Painter p)
        {
            foreach (var item in _items) item.Draw(p);
        }

        internal override void AddExtent(Extent e)
        {
            foreach (var item in _items) item.AddExtent(e);
        }
    }
}
