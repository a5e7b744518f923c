using System;
using System.Globalization;
using System.Windows.Data;

namespace AppControls
{
    /// <summary>
    /// Base of the Bool*Converter classes (AppConverters.cs, and FenraTo.Common.BoolToStringConverter
    /// in 003), which add nothing of their own: true gives TrueValue, anything else FalseValue.
    /// Written from those callers; the original class is not in the source.
    /// </summary>
    public class BoolToValueConverter<T> : IValueConverter
    {
        public T TrueValue { get; set; }
        public T FalseValue { get; set; }

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return (value is bool && (bool)value) ? TrueValue : FalseValue;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return value != null && value.Equals(TrueValue);
        }
    }
}
