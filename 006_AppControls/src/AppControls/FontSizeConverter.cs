/*
 * Binding converter that turns any bound value into a positive font size by parsing its string
 * form, falling back to 8.
 */
using System;
using System.Windows.Data;

namespace AppControls
{
    public class FontSizeConverter : IValueConverter
    {
        public FontSizeConverter()
        {

        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            double fntsize = 0;
            if (!string.IsNullOrWhiteSpace(System.Convert.ToString(value)))
            {
                double.TryParse(System.Convert.ToString(value), out fntsize);
            }
            else
                fntsize = 0;


            // TryParse leaves 0 on failure, so "abc", blank, "0" and "-3" all end up as 8, while
            // "12.5" gives 12.5.
            if (fntsize <= 0)
                fntsize = 8;

            return fntsize;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return System.Convert.ToDouble(value);
        }
    }

}
