using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SellaVia.Windows
{
    /// <summary>
    /// Caption strip with a close button (×) at its right end. A left click on the button raises
    /// CloseClicked while the label is Active.
    /// </summary>
    public class CloseLabel : Label
    {
        private bool active = true;
        private Size closeButtonSize = new Size(12, 12);
        private Size closeButtonCrossSize = new Size(6, 6);

        /// <summary>Raised when the close button is clicked.</summary>
        public event EventHandler CloseClicked;

        public CloseLabel()
        {
        }

        public CloseLabel(IContainer container) : this()
        {
            container?.Add(this);
        }

        /// <summary>Whether the close button is shown and answers clicks.</summary>
        [DefaultValue(true)]
        public bool Active
        {
            get => active;
            set
            {
                active = value;
                Invalidate();
            }
        }

        /// <summary>Size of the close button's frame.</summary>
        public Size CloseButtonSize
        {
            get => closeButtonSize;
            set
            {
                closeButtonSize = value;
                Invalidate();
            }
        }

        /// <summary>Size of the cross inside the close button.</summary>
        public Size CloseButtonCrossSize
        {
            get => closeButtonCrossSize;
            set
            {
                closeButtonCrossSize = value;
                Invalidate();
            }
        }

        /// <summary>The close button: at the right end, centred in height.</summary>
        private Rectangle CloseButtonBounds =>
            new Rectangle(ClientSize.Width - closeButtonSize.Width - 3,
                          (ClientSize.Height - closeButtonSize.Height) / 2,
                          closeButtonSize.Width, closeButtonSize.Height);

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!active) return;
            Rectangle button = CloseButtonBounds;
            int x = button.Left + (button.Width - closeButtonCrossSize.Width) / 2;
            int y = button.Top + (button.Height - closeButtonCrossSize.Height) / 2;
            using (var pen = new Pen(ForeColor))
            {
                e.Graphics.DrawRectangle(pen, button.Left, button.Top, button.Width - 1, button.Height - 1);
                pen.Width = 2;
                e.Graphics.DrawLine(pen, x, y, x + closeButtonCrossSize.Width, y + closeButtonCrossSize.Height);
                e.Graphics.DrawLine(pen, x, y + closeButtonCrossSize.Height, x + closeButtonCrossSize.Width, y);
            }
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (active && e.Button == MouseButtons.Left && CloseButtonBounds.Contains(e.Location))
                CloseClicked?.Invoke(this, EventArgs.Empty);
        }
    }
}
