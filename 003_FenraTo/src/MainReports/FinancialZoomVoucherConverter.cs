using System;
using System.Windows.Data;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Markup;
using Xceed.Wpf.Toolkit.PropertyGrid;
using System.Windows;

namespace FenraTo.MainReports
{
    public class FinancialZoomVoucherConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush EditedVoucher = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 0, 255, 0));
            SolidColorBrush WhiteColor = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            SolidColorBrush BlackColor = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
            bool _isReco = Common.BankRecoToColorConverter.IsReco(value);
            // Value is expected as "lockcount|voucherno". Green is returned only when the lock
            // count parses to 0, the voucher starts with PY or RE, and the parameter is "BackGr".
            // A value with no '|' or a voucher shorter than two characters cannot match.
            if (_isReco && parameter != null && parameter.ToString() == "BackGr")
                return EditedVoucher;

            // Otherwise the raw combined string is passed back unchanged.
            return value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
