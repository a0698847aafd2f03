using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace SellaVia.ViewGraphic
{
    /// <summary>
    /// The elements of one drawing, shown through its viewport. Elements are added before their
    /// values are set; Reset then fits the scale, and the bound PictureBox or Print draws them in
    /// ZOrder.
    /// </summary>
    public class vp_Picture
    {
        private readonly List<vp_Object> _items = new List<vp_Object>();
        private int _nextKey;

        public vp_Picture(vp_Viewport viewport)
        {
            Viewport = viewport;
            viewport.Picture = this;
            MeasureDistance = new vp_MeasureDistance();
        }

        public vp_Viewport Viewport { get; }

        public vp_MeasureDistance MeasureDistance { get; }

        /// <summary>
        /// Fills the device rectangle before drawing on screen; alpha 0 leaves it as it is. A print
        /// leaves the page under the drawing as it is, so headings and frame lines beside it stay.
        /// </summary>
        public Color BackColor { get; set; } = Color.Transparent;

        /// <summary>World bounds (mm) of all elements.</summary>
        public RectangleF Bounds
        {
            get { return GetExtent().ToRectangle(); }
        }

        /// <summary>
        /// Attaches an element (once) on top of the drawing order and gives it the viewport.
        /// </summary>
        public void Add(vp_Object item)
        {
            if (item == null || _items.Contains(item)) return;
            item.ZKey = _nextKey++;
            _items.Add(item);
            item.Viewport = Viewport;
        }

        public void Clear()
        {
            _items.Clear();
            _nextKey = 0;
        }

        /// <summary>Fits the viewport's scale to the current elements without drawing.</summary>
        public void Reset()
        {
            Viewport.Fit(GetExtent());
        }

        /// <summary>
        /// The drawing key of an element: elements are drawn by rising key, equal keys in the order
        /// they were added. Add gives each element the next key (0, 1, 2, …); assigning moves it.
        /// </summary>
        public ref int ZOrder(vp_Object item)
        {
            return ref item.ZKey;
        }

        /// <summary>Draws the picture into the viewport's rectangle on a printer Graphics.</summary>
        public void Print(Graphics g)
        {
            var state = g.Save();
            g.SetClip(Viewport.Rect);
            Draw(g, true);
            g.Restore(state);
        }

        internal Extent GetExtent()
        {
            var e = new Extent();
            foreach (var item in _items) item.AddExtent(e);
            return e;
        }

        internal void Draw(Graphics g, bool printing)
        {
            if (!printing && BackColor.A != 0)
                using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, Viewport.Rect);
            var painter = new Painter(g, Viewport, printing);
            foreach (var item in _items.OrderBy(i => i.ZKey).ToList()) item.Draw(painter);
        }
    }

    /// <summary>
    /// Distance tool: two left clicks with Ctrl held on the picture give StartPoint and EndPoint,
    /// then Stoped is raised.
    /// </summary>
    public class vp_MeasureDistance
    {
        private vp_Point _pending;

        public event EventHandler Stoped;

        public vp_Point StartPoint { get; private set; }
        public vp_Point EndPoint { get; private set; }
        public double Distance { get; private set; }

        internal void Click(vp_Point p, bool measuring)
        {
            if (!measuring)
            {
                _pending = null;
                return;
            }
            if (_pending == null)
            {
                _pending = p;
                return;
            }
            StartPoint = _pending;
            EndPoint = p;
            _pending = null;
            Distance = System.Math.Sqrt(System.Math.Pow(EndPoint.X - StartPoint.X, 2) + System.Math.Pow(EndPoint.Y - StartPoint.Y, 2));
            Stoped?.Invoke(this, EventArgs.Empty);
        }
    }
}
