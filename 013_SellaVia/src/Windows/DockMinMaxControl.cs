using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SellaVia.Windows.Contracts;

namespace SellaVia.Windows
{
    /// <summary>
    /// The min/max toggle in the header of a dockable pane (16 × 14 px). It draws the glyph for
    /// DockState; its owner handles Click and sets the new state.
    /// </summary>
    public class DockMinMaxControl : Control
    {
        private DockingEvent dockState = DockingEvent.Minimized;

        public DockMinMaxControl()
        {
            // The designers set BackColor = Transparent, which a Control refuses without this style.
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint |
                     ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
                     ControlStyles.ResizeRedraw, true);
        }

        protected override Size DefaultSize => new Size(16, 14);

        /// <summary>
        /// Minimized shows the maximise glyph (one window), Maximized the restore glyph (two windows).
        /// </summary>
        [DefaultValue(DockingEvent.Minimized)]
        public DockingEvent DockState
        {
            get => dockState;
            set
            {
                dockState = value;
                Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var pen = new Pen(ForeColor))
            {
                if (dockState == DockingEvent.Maximized)
                {
                    DrawWindow(e.Graphics, pen, new Rectangle(5, 1, 8, 6));
                    DrawWindow(e.Graphics, pen, new Rectangle(2, 5, 8, 6));
                }
                else
                {
                    DrawWindow(e.Graphics, pen, new Rectangle(3, 2, 10, 9));
                }
            }
        }

        /// <summary>A window outline with a two-pixel title bar.</summary>
        private static void DrawWindow(Graphics g, Pen pen, Rectangle r)
        {
            g.DrawRectangle(pen, r);
            g.DrawLine(pen, r.Left, r.Top + 1, r.Right, r.Top + 1);
        }
    }
}
