/*
 * One-way converter that maps the text "M" to true and every other value to false.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace FenraTo.DayToDay.BankReconcilationDetails
{
	public class MyValueConverter : IValueConverter
	{

		public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{

			// Null becomes an empty string here, so null, and any text other than exactly "M",
			// gives false.
			if (System.Convert.ToString(value) == "M")

				return true;

			else

				return false;
		}


		/// <summary>
		/// Throws, so bindings using this converter can only flow one way.
		/// </summary>
		public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{
			throw new NotSupportedException();
		}
	}
}
