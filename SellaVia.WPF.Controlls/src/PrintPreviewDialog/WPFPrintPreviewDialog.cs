using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace SellaVia.WPF.Controlls.PrintPreviewDialog
{
    /// <summary>
    /// A print preview: the pages of a PrintDocument one below the other, at a zoom that the
    /// tool bar's buttons change.
    /// </summary>
    public class WPFPrintPreviewDialog : Window
    {
        /// <summary>The resolution at which the pages are rendered, in dots per inch.</summary>
        private const int Dpi = 150;
        private const double ZoomStep = 1.25;

        private readonly StackPanel _pages = new StackPanel { HorizontalAlignment = HorizontalAlignment.Center };
        private readonly ScaleTransform _scale = new ScaleTransform(1, 1);
        private readonly TextBlock _zoomText = new TextBlock { VerticalAlignment = VerticalAlignment.Center, Margin = new Thickness(8, 0, 8, 0) };
        private PrintDocument _document;
        private double _zoom;

        /// <summary>Creates the empty window: a tool bar with the zoom over the scrolling pages.</summary>
        public WPFPrintPreviewDialog()
        {
            Width = 900;
            Height = 1000;
            WindowStartupLocation = WindowStartupLocation.CenterOwner;
            _pages.LayoutTransform = _scale;

            var bar = new ToolBar();
            bar.Items.Add(ZoomButton("\u2212", 1 / ZoomStep));
            bar.Items.Add(_zoomText);
            bar.Items.Add(ZoomButton("+", ZoomStep));
            var dock = new DockPanel();
            DockPanel.SetDock(bar, Dock.Top);
            dock.Children.Add(bar);
            dock.Children.Add(new ScrollViewer
            {
                Content = _pages,
                HorizontalScrollBarVisibility = ScrollBarVisibility.Auto,
                Background = Brushes.Gray
            });
            Content = dock;
            Zoom = 1;
        }

        /// <summary>The size of the pages shown; 1 shows them at their real size.</summary>
        public double Zoom
        {
            get { return _zoom; }
            set
            {
                _zoom = value;
                _scale.ScaleX = value;
                _scale.ScaleY = value;
                _zoomText.Text = string.Format("{0:0} %", value * 100);
            }
        }

        /// <summary>
        /// The document to preview. Setting it prints the document through a
        /// PreviewPrintController and shows the pages; its own print controller is kept.
        /// </summary>
        public PrintDocument Document
        {
            get { return _document; }
            set
            {
                _document = value;
                _pages.Children.Clear();
                if (value == null) return;
                PrintController previous = value.PrintController;
                var preview = new PreviewPrintController { UseAntiAlias = true };
                value.PrintController = preview;
                try
                {
                    value.Print();
                }
                finally
                {
                    value.PrintController = previous;
                }
                foreach (PreviewPageInfo page in preview.GetPreviewPageInfo())
                {
                    _pages.Children.Add(new Image
                    {
                        Source = Render(page),
                        Width = page.PhysicalSize.Width * 0.96,
                        Height = page.PhysicalSize.Height * 0.96,
                        Margin = new Thickness(10)
                    });
                    page.Image.Dispose();
                }
            }
        }

        private Button ZoomButton(string text, double factor)
        {
            var button = new Button { Content = text, MinWidth = 28 };
            button.Click += (sender, e) => Zoom *= factor;
            return button;
        }

        /// <summary>Draws a page (its size in hundredths of an inch) on white at Dpi.</summary>
        private static BitmapSource Render(PreviewPageInfo page)
        {
            int width = page.PhysicalSize.Width * Dpi / 100;
            int height = page.PhysicalSize.Height * Dpi / 100;
            using (var bitmap = new System.Drawing.Bitmap(width, height))
            using (var stream = new MemoryStream())
            {
                using (var g = System.Drawing.Graphics.FromImage(bitmap))
                {
                    g.Clear(System.Drawing.Color.White);
                    g.DrawImage(page.Image, 0, 0, width, height);
                }
                bitmap.Save(stream, ImageFormat.Png);
                stream.Position = 0;
                var source = new BitmapImage();
                source.BeginInit();
                source.CacheOption = BitmapCacheOption.OnLoad;
                source.StreamSource = stream;
                source.EndInit();
                source.Freeze();
                return source;
            }
        }
    }
}
