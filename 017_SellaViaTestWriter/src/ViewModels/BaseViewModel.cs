/*
 * Abstract bindable state for the writer window: three check-box flags and the text, each setter
 * raising PropertyChanged only when the value changes. Subclasses decide what recording means
 * through SetRecordEventHandler, which runs whenever Record_IsChecked flips, and Copy and Clear
 * act on the text.
 */
using System.ComponentModel;
using System.Windows;

namespace SellaVia.TestWriter.ViewModels
{
	internal abstract class BaseViewModel : INotifyPropertyChanged
	{
		public event PropertyChangedEventHandler PropertyChanged;

		protected bool record_IsChecked = false;
		protected bool add_IsChecked = false;
		/// <summary>
		/// Starts true, unlike the other two flags, so a new view model has the topmost option on.
		/// </summary>
		protected bool topMost_IsChecked = true;
		protected string text = string.Empty;

		public bool Add_IsChecked
		{
			get
			{
				return this.add_IsChecked;
			}
			set
			{
				if (add_IsChecked == value) return;

				add_IsChecked = value;
				OnPropertyChanged(nameof(Add_IsChecked));
			}
		}

		public bool Record_IsChecked
		{
			get
			{
				return record_IsChecked;
			}
			set
			{
				if (record_IsChecked == value) return;

				record_IsChecked = value;
				// Runs after the field is stored so the override sees the new state, and before
				// bound views are notified.
				SetRecordEventHandler();
				OnPropertyChanged(nameof(Record_IsChecked));
			}
		}

		public string Text
		{
			get
			{
				return text;
			}
			set
			{
				if (text == value) return;

				text = value;
				OnPropertyChanged(nameof(Text));
			}
		}

		public bool TopMost_IsChecked
		{
			get
			{
				return topMost_IsChecked;
			}
			set
			{
				if (topMost_IsChecked == value) return;

				topMost_IsChecked = value;
				OnPropertyChanged(nameof(TopMost_IsChecked));
			}
		}

		protected abstract void SetRecordEventHandler();

		public void Copy()
		{
			Clipboard.SetData(DataFormats.Text, text);
		}

		public void Clear()
		{
			// Goes through the property rather than the field so bound views receive the change
			// notification.
			Text = string.Empty;
		}

		protected void OnPropertyChanged(string propertyName)
		{
			PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
		}
	}
}
