/*
 * Picks brushes for marking inactive clients, driven by the converter parameter. "BackGr" returns
 * a green background for any value whose string form isn't "0". "ForGr" chooses black or white
 * text depending on the value, but only under the MetropolisDark theme. Any other parameter
 * returns the value unchanged, and fresh brushes are created on every call.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Media;

namespace FenraTo.Common
{
    public class MarkInactiveClientConverter2 : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            SolidColorBrush Green = new SolidColorBrush(Color.FromArgb(0xFF, 0x00, 0xFF, 0x00));
            SolidColorBrush White = new SolidColorBrush(Colors.White);
            SolidColorBrush Black = new SolidColorBrush(Colors.Black);
            SolidColorBrush Transparent = new SolidColorBrush(Colors.Transparent);

            switch (System.Convert.ToString(parameter))
            {
                case "BackGr":
                    // A value of "0" (for example int 0, via ToString) returns the original value
                    // rather than a brush.
                    if (System.Convert.ToString(value) != "0" || parameter == null)
                        return Green;
                    else
                        return value;
                case "ForGr":
                    // Under MetropolisDark, nonzero rows sit on the green background and get black
                    // text, while zero rows get white text; every other theme uses black.
                    if (parameter != null && DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "MetropolisDark")
                    {
                        if (System.Convert.ToString(value) != "0") return Black;
                        return White;
                    }
                    else
                        return Black;
            }
            return value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
