/*
 * Applies the same colouring as BankRecoToColorConverter, but as a markup extension that XAML can
 * use inline: a value accepted by IsReco gets a bright green background for "BackGr", and under
 * MetropolisDark the "ForGr" parameter yields black on accepted rows and white on the rest.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class FinancialZoomVoucherConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush a, b, c;
            a = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
            b = new SolidColorBrush(Colors.White);
            c = new SolidColorBrush(Colors.Black);

            // Expects the same "number|code" format as the bank reconciliation converter; malformed
            // input cannot match.
            bool _isReco = Common.BankRecoToColorConverter.IsReco(value);

            // A rejected value with "BackGr" skips both branches and is returned as it is.
            if (_isReco && parameter != null && parameter.ToString() == "BackGr")
            {
                return a;
            }
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                // Under any other theme this block returns nothing, so execution reaches the final
                // return of the raw value.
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
