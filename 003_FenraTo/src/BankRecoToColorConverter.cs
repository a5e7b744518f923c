/*
 * Turns a bound value into a row brush: when IsReco accepts the value, the "BackGr" parameter gets
 * a bright green background, and under the MetropolisDark theme the "ForGr" parameter gets black
 * text on accepted rows and white text on the rest. Any other parameter, or ForGr under another
 * theme, hands the value back unchanged.
 */
using System;
using System.Windows.Data;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class BankRecoToColorConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush a, b, c;
            a = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
            b = new SolidColorBrush(Colors.White);
            c = new SolidColorBrush(Colors.Black);

            // The value must be "number|code". For example "0|PY123" is highlighted. A missing "|"
            // or a code shorter than two characters cannot match.
            bool _isReco = Common.BankRecoToColorConverter.IsReco(value);

            // With BackGr and a rejected value, this test fails, the ForGr test fails too, and the
            // else branch returns the raw value.
            if (_isReco && parameter != null && parameter.ToString() == "BackGr")
            {
                return a;
            }
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                // Outside the dark theme this block returns nothing, so control reaches the final
                // return of the value.
                if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                {
                    if (_isReco)
                    {
                        return c;
                    }
                    return b;
                }
            }
            else
            {
                return value;
            }
            return value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
