/*
 * Colours rows by an exact "PO" or "CO" code: with "BackGr", PO gets bright green and CO yellow;
 * with "ForGr", those codes get black text, while other values get white under MetropolisDark and
 * black under other themes. Other combinations return the value itself. Unlike
 * GlbalvalToClrConverter, the comparison uses the untrimmed string, so " PO" does not match.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class StringToColorConverNotional : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush a, b,c,d;

            a = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));    // PO
            b = new SolidColorBrush(Colors.Yellow);                     // CO
            // White is used only as the dark-theme text colour for rows without a code highlight.
            c = new SolidColorBrush(Colors.White);
            d = new SolidColorBrush(Colors.Black);

            // BackGr with any other code reaches the ForGr test, fails it, and returns the raw
            // value rather than a brush.
            if (System.Convert.ToString(value) == "PO" && parameter != null && parameter.ToString() == "BackGr")
            {
                return a;
            }
            else if (System.Convert.ToString(value) == "CO" && parameter != null && parameter.ToString() == "BackGr")
            {
                return b;
            }
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                if (ThemeManager.ApplicationThemeName == "MetropolisDark" )
                {
                    if (System.Convert.ToString(value) == "CO" || System.Convert.ToString(value) == "PO")
                    {
                        return d; 
                    }
                    else
                    {
                        return c;
                    }
                }
                else
                {
                    return d;
                }
            }
            else
            {
                return value;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
