/*
 * Turns a grid row's state or flag value into a brush or tooltip text for WPF bindings. Brushes
 * come from fixed colours or from application resources keyed by the row-state string, and the
 * tooltip converter maps the same state strings to supplier headers. All three converters are
 * one-way.
 */
using System;
using System.Windows.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;


namespace TalteTra
{
    /// <summary>
    /// Binding Converter for assigning RowState of Grid Rows to a Coloured Brush for Visualisation
    /// </summary>
    public class GridRowStateTemplateConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            string templateName = string.Empty;
            // With the parameter "TotalFile", the value is unboxed as bool: true gives opaque pure
            // green (ARGB 255,0,255,0), false gives transparent, and a null value throws.
            if (parameter != null && parameter.ToString() == "TotalFile")
            {
                if ((bool)value)
                    return new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
                else
                    return new SolidColorBrush(Colors.Transparent);
            }
            else
            {
                // A null or empty state falls back to the normal-row resource key, and any other
                // text is used as the key unchanged.
                templateName = value == null || value.ToString() == "" ? LDStringManager.RowStateNormal : value.ToString();

                Application application = Application.Current;

                LinearGradientBrush brush = null;

                // A key that is missing from Application.Current.Resources, or that names
                // something other than a LinearGradientBrush, yields null.
                brush = application.Resources[templateName] as LinearGradientBrush;

                return brush;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

    public class GridRowStateTemplatePayoutConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            string templateName = string.Empty;

            // The value must be a boxed double; any amount above zero, e.g. 0.01, is highlighted
            // yellow, while zero, negative values and NaN stay transparent.
            if ((double)value > 0)
                return new SolidColorBrush(Colors.Yellow);
            else
                return new SolidColorBrush(Colors.Transparent);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

    /// <summary>
    /// Binding Converter for assigning RowState of Grid Rows to Text
    /// </summary>
    public class GridRowStateToolTipConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Only the known row states map to a supplier header; the normal state, any
            // unrecognised text, null and empty all return an empty string.
            if (value != null && value.ToString() != "")
            {
                if (value.ToString() == LDStringManager.RowStateNormal)
                    return "";
                if (value.ToString() == LDStringManager.RowStateWhiteListed)
                    return LDStringManager.SupplierWhiteListHeader;
                if (value.ToString() == LDStringManager.RowStateConsignment)
                    return LDStringManager.SupplierConsignmentHeader;
                if (value.ToString() == LDStringManager.RowStateEDI)
                    return LDStringManager.SupplierEdiHeader;
                if (value.ToString() == LDStringManager.RowStateEC)
                    return LDStringManager.SupplierEcHeader;
            }
            return string.Empty;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

    public class CurrentDateValueProvider
    {
        public CurrentDateValueProvider()
        {
        }

        public DateTime CurrentDateTime
        {
            get { return DateTime.MinValue; }
        }
    }
}
