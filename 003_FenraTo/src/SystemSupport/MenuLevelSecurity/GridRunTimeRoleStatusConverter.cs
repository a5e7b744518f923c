/*
 * Maps a role-status string in a grid to a background brush. Three listed statuses get yellow; any
 * other string, and null, get transparent. Deriving from MarkupExtension lets XAML use the
 * converter inline without a resource entry.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public class GridRunTimeRoleStatusConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                // Matching is exact and case-sensitive, so "remote user" falls through to
                // transparent. Each call creates a new brush.
                if (((string)value) == "Remote User")
                    return new SolidColorBrush(Colors.Yellow);
                else if (((string)value) == "Firm login permission")
                    return new SolidColorBrush(Colors.Yellow);
                else if (((string)value) == "Connect to database")
                    return new SolidColorBrush(Colors.Yellow);
                else if (((string)value) != "")
                    return new SolidColorBrush(Colors.Transparent);
            }
            return new SolidColorBrush(Colors.Transparent);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Conversion runs one way only; a two-way binding that pushes a value back to the
            // source throws here.
            throw new NotSupportedException();
        }
    }
}
