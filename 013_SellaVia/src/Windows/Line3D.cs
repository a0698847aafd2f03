using System.Drawing;
using System.Windows.Forms;

namespace SellaVia.Windows
{
    /// <summary>
    /// Etched separator: a line in Color1 with a line in Color2 beside it. Horizontal when the
    /// control is wider than high, else vertical.
    /// </summary>
    public class Line3D : Control
    {
        private Color color1 = SystemColors.ControlDark;
        private Color color2 = SystemColors.ControlLightLight;

        public Line3D()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint |
                     ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        protected override Size DefaultSize => new Size(100, 2);

        /// <summary>Colour of the first (top or left) line, the shadow.</summary>
        public Color Color1
        {
            get => color1;
            set
            {
                color1 = value;
                Invalidate();
            }
        }

        /// <summary>Colour of the second (bottom or right) line, the light.</summary>
        public Color Color2
        {
            get => color2;
            set
            {
                color2 = value;
                Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var pen1 = new Pen(color1))
            using (var pen2 = new Pen(color2))
            {
                if (Width >= Height)
                {
                    e.Graphics.DrawLine(pen1, 0, 0, Width - 1, 0);
                    e.Graphics.DrawLine(pen2, 0, 1, Width - 1, 1);
                }
                else
                {
                    e.Graphics.DrawLine(pen1, 0, 0, 0, Height - 1);
                    e.Graphics.DrawLine(pen2, 1, 0, 1, Height - 1);
                }
            }
        }
    }
}
