/*
 * Binds one REkycSC record to a profile tab and supplies a converter that highlights fields whose
 * value is "NEW". The record is stored only as the DataContext of LayoutRoot3, so the property,
 * the constructor and FillProfileInformation all read and write that one place.
 */
using System;
using System.Windows;
using AppControls;
using System.Windows.Media;
using System.Windows.Data;
using Model;
using FenraTo.MasterProxy;
using TalteTra;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
	/// <summary>
	/// ProvideValue returns this instance, so XAML can use the converter inline without declaring a
	/// resource.
	/// </summary>
	public class OldToNewValueConvertor : System.Windows.Markup.MarkupExtension, IValueConverter
	{
		public override object ProvideValue(IServiceProvider serviceProvider)
		{
			return this;
		}

		public object Convert(object value, Type targettype, object parameter, System.Globalization.CultureInfo culture)
		{
			// The match is exact and case-sensitive on ToString(): "NEW" turns yellow, while "new"
			// or null stay transparent.
			if (value != null && value.ToString() == "NEW")
				return new SolidColorBrush(Colors.Yellow);
			else
				return new SolidColorBrush(Colors.Transparent);
		}

		/// <summary>
		/// One-way only: writing back through this converter throws.
		/// </summary>
		public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{
			throw new NotSupportedException();
		}
	}

	public partial class ProfileInformation : BaseControl, IBaseControl
	{
		#region Property

		private REkycSC _EkycSC = null;

		/// <summary>
		/// No backing field is used, so setting this rebinds everything under LayoutRoot3.
		/// </summary>
		public REkycSC EkycSCProfileInformation
		{
			get { return (REkycSC)LayoutRoot3.DataContext; }
			set { LayoutRoot3.DataContext = value; }
		}
		#endregion

		public ProfileInformation(REkycSC _EkycSC)
		{
			InitializeComponent();
			FillProfileInformation(_EkycSC);
		}

		public void FillProfileInformation(REkycSC _EkycSC)
		{
			EkycSCProfileInformation = _EkycSC;
		}
		/// <summary>
		/// The flag is set on the bound record, not on the control.
		/// </summary>
		public void IsReadOnly()
		{
			EkycSCProfileInformation.IsReadOnly = true;
		}

		#region IBaseControl Members
		public string GetTitle()
		{
			return "Profile Information";
		}
		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get { return null; }
		}
		public void Dispose()
		{

		}
		#endregion
	}
}
