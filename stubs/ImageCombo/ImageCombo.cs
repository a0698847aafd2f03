// Stand-in for the third-party ImageCombo control (System.Windows.Forms.ImageCombo and
// ImageComboItem), which no package registry serves: an owner-drawn combo box that shows each
// item's image from ImageList in front of its text.

namespace System.Windows.Forms
{
    using System.Drawing;

    /// <summary>Combo box whose ImageComboItem entries show an image from ImageList.</summary>
    public class ImageCombo : ComboBox
    {
        private ImageList imageList;

        public ImageCombo()
        {
            DrawMode = DrawMode.OwnerDrawFixed;
        }

        /// <summary>Images the items point at through ImageComboItem.ImageIndex.</summary>
        public ImageList ImageList
        {
            get => imageList;
            set
            {
                imageList = value;
                if (value != null && value.ImageSize.Height > ItemHeight) ItemHeight = value.ImageSize.Height;
                Invalidate();
            }
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index >= 0 && e.Index < Items.Count)
            {
                object item = Items[e.Index];
                int x = e.Bounds.Left + 1;
                if (imageList != null)
                {
                    int index = (item as ImageComboItem)?.ImageIndex ?? -1;
                    if (index >= 0 && index < imageList.Images.Count)
                        imageList.Draw(e.Graphics, x, e.Bounds.Top + (e.Bounds.Height - imageList.ImageSize.Height) / 2, index);
                    x += imageList.ImageSize.Width + 3;
                }
                var textBounds = new Rectangle(x, e.Bounds.Top, Math.Max(0, e.Bounds.Right - x), e.Bounds.Height);
                TextRenderer.DrawText(e.Graphics, GetItemText(item), e.Font, textBounds, e.ForeColor,
                                      TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.NoPrefix);
            }
            e.DrawFocusRectangle();
            base.OnDrawItem(e);
        }
    }

    /// <summary>An ImageCombo entry: text, index into the combo's ImageList and a free Tag.</summary>
    public class ImageComboItem
    {
        public ImageComboItem(string text, int imageIndex, object tag)
        {
            Text = text;
            ImageIndex = imageIndex;
            Tag = tag;
        }

        public string Text { get; set; }
        public int ImageIndex { get; set; }
        public object Tag { get; set; }

        public override string ToString() => Text;
    }
}
