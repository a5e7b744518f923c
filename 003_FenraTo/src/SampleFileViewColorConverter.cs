/*
 * Colours text by a boolean: false gives a red brush, while true or null gives white under
 * MetropolisDark or, for any other theme, the brush stored in the application resources under
 * "ThemeColor_" plus the theme name.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class SampleFileViewColorConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
        
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush a;

            a = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
            // The value is unboxed as bool, so it has to be a boxed bool; null skips the cast and
            // takes the theme branch.
            if (value != null && !(bool)value)
                return a;
            else
            {
                if (ApplicationThemeHelper.ApplicationThemeName == "MetropolisDark")
                    return new SolidColorBrush(Colors.White);
                else
                    return App.Current.Resources["ThemeColor_" + ApplicationThemeHelper.ApplicationThemeName] as SolidColorBrush;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
