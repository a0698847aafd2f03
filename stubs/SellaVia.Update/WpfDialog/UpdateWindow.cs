// Stand-in for the vendor's WPF update dialog SellaVia.Update.WpfDialog.UpdateWindow, whose update
// service cannot be had: it tells the user that no update service is available.

using System;
using System.Windows;
using System.Windows.Controls;

namespace SellaVia.Update.WpfDialog
{
    /// <summary>Update dialog: shows the installed version and that no update service is available.</summary>
    public class UpdateWindow : Window
    {
        private readonly TextBlock messageText = new TextBlock { Margin = new Thickness(0, 0, 0, 8), TextWrapping = TextWrapping.Wrap };

        public UpdateWindow()
        {
            Title = "Aktualisierung";
            SizeToContent = SizeToContent.WidthAndHeight;
            MinWidth = 320;
            WindowStartupLocation = WindowStartupLocation.CenterScreen;
            var close = new Button { Content = "Schließen", MinWidth = 80, HorizontalAlignment = HorizontalAlignment.Right, IsCancel = true };
            close.Click += (o, e) => Close();
            var panel = new StackPanel { Margin = new Thickness(12) };
            panel.Children.Add(messageText);
            panel.Children.Add(close);
            Content = panel;
        }

        /// <summary>Shows the dialog for the installed version.</summary>
        public bool? ShowDialog(Version current)
        {
            messageText.Text = string.Format("Installierte Version: {0}\nEs ist kein Aktualisierungsdienst verfügbar.", current);
            return ShowDialog();
        }
    }
}
