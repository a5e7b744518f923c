/*
 * Colours a background by an error code: with the "BackGr" parameter, a value that converts to 1
 * gives a yellow brush and 2 gives a light blue one. The class returns itself as a markup
 * extension, so XAML can create it inline without a resource entry. Other codes or parameters
 * return the value unchanged.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class ErrorColorConvertor : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
        
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush a, b, c, d;

            a = new SolidColorBrush(Color.FromArgb(255, 255, 242, 000)); // Error Yellow
            b = new SolidColorBrush(Color.FromArgb(255, 153, 217,234)); // Error Blue
            c = new SolidColorBrush(Colors.White);
            d = new SolidColorBrush(Colors.Black);

            // System.Convert.ToInt32 accepts strings and other numeric types, so "1" and 1 both
            // match; a null value converts to 0 and falls through to the last branch.
            if (System.Convert.ToInt32(value) == 1 && parameter != null && parameter.ToString() == "BackGr")
                return a;
            else if (System.Convert.ToInt32(value) == 2 && parameter != null && parameter.ToString() == "BackGr")
                return b;
            else
                return value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
