/*
 * Colours transaction rows by an exact "EX" or "AS" code: with "BackGr", EX gets a translucent
 * tint and AS orange; with "ForGr", both codes get black text, while other values get white under
 * MetropolisDark and black under other themes. Any other parameter, or BackGr with another code,
 * returns the value unchanged.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo


{

    public class StringToColorConvertTxn : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush a, b, c, d;

            // Alpha 120 out of 255 lets the row's own background show partly through this tint.
            a = new SolidColorBrush(Color.FromArgb(120, 255, 128, 255));
            b = new SolidColorBrush(Colors.Orange);
            c = new SolidColorBrush(Colors.White);
            d = new SolidColorBrush(Colors.Black);

            // Convert.ToString maps null to an empty string, so a null value matches no code and
            // falls through to the parameter checks.
            if (System.Convert.ToString(value) == "EX" && parameter != null && parameter.ToString() == "BackGr")
            {
                return a;
            }
            else if (System.Convert.ToString(value) == "AS" && parameter != null && parameter.ToString() == "BackGr")
            {
                return b;
            }
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                {
                    if (System.Convert.ToString(value) == "EX" || System.Convert.ToString(value) == "AS")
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
