/*
 * Window code-behind that passes Copy and Clear button clicks to the BaseViewModel set as its data
 * context, and turns Page Up/Down, arrow, Home and End key presses into scrolling of TestTextBox.
 */
using SellaVia.TestWriter.ViewModels;
using System.Windows;
using System.Windows.Input;

namespace SellaVia.TestWriter
{
	/// <summary>
	/// TestWriterWindow.xaml の相互作用ロジック
	/// </summary>
	public partial class TestWriterWindow : Window
	{
		public TestWriterWindow()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Chains to the parameterless constructor so InitializeComponent builds the XAML before
		/// the title and data context are assigned.
		/// </summary>
		internal TestWriterWindow(string title, BaseViewModel viewModel) : this()
		{
			this.Title = title;
			this.DataContext = viewModel;
		}

		private void CopyButton_Click(object sender, RoutedEventArgs e)
		{
			var viewModel = this.DataContext as BaseViewModel;
			viewModel.Copy();
		}

		private void ClearButton_Click(object sender, RoutedEventArgs e)
		{
			var viewModel = this.DataContext as BaseViewModel;
			viewModel.Clear();
		}

		private void Window_KeyDown(object sender, KeyEventArgs e)
		{
			switch(e.Key)
			{
				// Key.Next and Key.Prior are WPF's names for Page Down and Page Up; keys not
				// listed here are left unhandled.
				case Key.Next:
					TestTextBox.PageDown();
					break;
				case Key.Prior:
					TestTextBox.PageUp();
					break;
				case Key.Up:
					TestTextBox.LineUp();
					break;
				case Key.Down:
					TestTextBox.LineDown();
					break;
				case Key.Left:
					TestTextBox.LineLeft();
					break;
				case Key.Right:
					TestTextBox.LineRight();
					break;
				case Key.End:
					TestTextBox.ScrollToEnd();
					break;
				case Key.Home:
					TestTextBox.ScrollToHome();
					break;
			}
		}
	}
}
