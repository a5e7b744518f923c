/*
 * Presents a two-option choice between the chkRange and chkUDS check boxes and reports it as one
 * of two string values taken from LD.Report.ReportGeneral. Whichever of the four check box
 * handlers fires, the code calls RangeUDSChanged, which reads only chkRange to pick the value,
 * stores it through SelectedItem and passes it to subscribers.
 */
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Utils;
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
	public partial class CheckboxRangeUDS : UserControl
	{
		public delegate void RangeUDSChangedEventHandler(object SelectedOption);

		/// <summary>
		/// Registered under the name held in LD.Report.ReportGeneral.str, with a default of false.
		/// </summary>
		public static readonly DependencyProperty IsCheckedRangeUDSProperty =
		  DependencyProperty.Register(LD.Report.ReportGeneral.str, typeof(bool), typeof(CheckboxRangeUDS), new PropertyMetadata(false));

		public event RangeUDSChangedEventHandler SelectedIndexChangedHandler;


		public CheckboxRangeUDS()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Does nothing, not even updating SelectedItem, while no one subscribes; otherwise
		/// chkRange checked yields str2 and any other state (unchecked or null) yields str3.
		/// </summary>
		public void RangeUDSChanged()
		{
			if (SelectedIndexChangedHandler != null)
			{
				if (chkRange.IsChecked == true)
				{
					SelectedItem = LD.Report.ReportGeneral.str2;
					SelectedIndexChangedHandler(LD.Report.ReportGeneral.str2);
				}
				else
				{
					SelectedItem = LD.Report.ReportGeneral.str3;
					SelectedIndexChangedHandler(LD.Report.ReportGeneral.str3);
				}
			}
		}

		public bool IsCheckedRangeUDS
		{
			get { return (bool)GetValue(IsCheckedRangeUDSProperty); }
			set { SetValue(IsCheckedRangeUDSProperty, value); }
		}

		/// <summary>
		/// The getter reads only lytItmRange, while the setter always gives both layout items the
		/// same enabled state.
		/// </summary>
		public bool IsEnabledRangeUDS
		{
			get { return lytItmRange.IsEnabled; }
			set
			{
				if (value == true)
				{
					lytItmRange.IsEnabled = true;
					lytItmUDS.IsEnabled = true;
				}
				else
				{
					lytItmRange.IsEnabled = false;
					lytItmUDS.IsEnabled = false;
				}
			}
		}

		public string SelectedItem
		{
			get
			{
				// Derived from chkRange alone, so chkUDS's own state never affects the result.
				if (chkRange.IsChecked == true)
					return LD.Report.ReportGeneral.str2;
				else
					return LD.Report.ReportGeneral.str3;
			}
			set
			{
				// Any value other than str2, including null, checks chkUDS; chkRange is never
				// unchecked here.
				if (value == LD.Report.ReportGeneral.str2)
					chkRange.IsChecked = true;
				else
					chkUDS.IsChecked = true;
			}
		}

		private void any_SelectedIndexChanged(object o)
		{
			// Forwards the argument unchanged and is a no-op when there are no subscribers.
			if (SelectedIndexChangedHandler != null) SelectedIndexChangedHandler(o);
		}

		private void chkRange_Checked(object sender, RoutedEventArgs e)
		{
			RangeUDSChanged();
		}

		private void chkRange_Unchecked(object sender, RoutedEventArgs e)
		{
			RangeUDSChanged();
		}

		private void chkUDS_Checked(object sender, RoutedEventArgs e)
		{
			RangeUDSChanged();
		}

		private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
		{
			RangeUDSChanged();
		}
	}
}
