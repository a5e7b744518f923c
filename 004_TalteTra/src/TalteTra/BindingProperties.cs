/*
 * Holds a bool flag for binding and provides two one-way-or-two-way WPF converters that invert a
 * bool: a strict one that can be used inline from XAML, and a lenient one that parses the value's
 * text.
 */
using System;

namespace TalteTra
{
    public class BindingProperties
    {
        private bool accruedInt;

        public bool setAccruedInt
        {
            get { return accruedInt; }
            set
            {
                accruedInt = value;
            }
        }
    }

    /// <summary>
    /// Binding Converter for setting bool type to its reverse.
    /// </summary>
    public class ReverseBoolValConverter : System.Windows.Markup.MarkupExtension, System.Windows.Data.IValueConverter
    {
        /// <summary>
        /// Unboxes the value as bool, so a null or non-bool value throws instead of being
        /// converted.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return !((bool)value);
        }

        /// <summary>
        /// Negation is its own inverse, so the reverse direction runs the same step.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return !((bool)value);
        }

        /// <summary>
        /// Returning itself lets XAML use this converter inline as a markup extension, without
        /// declaring it as a resource.
        /// </summary>
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
    }

    public class GetReversBoolValue : System.Windows.Data.IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            bool b = false;
            // TryParse ignores case, so "True" or "TRUE" gives false, while unparsable text such
            // as "abc" gives false because a failed parse leaves b false.
            if(bool.TryParse(value.ToString(),out b))
                return !b;
            else
                return b;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
