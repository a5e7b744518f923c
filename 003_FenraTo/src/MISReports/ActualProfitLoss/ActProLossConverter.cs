using System;
using System.Windows.Data;
using System.Windows.Media;

namespace FenraTo.MISReports.ActualProfitLoss
{
    // Written from its one caller (ActualProLoss.xaml's ProLossTemplate, the Profit/Loss column's text colour):
    // a loss shows red, a profit blue, as FinancialZoomNetConverter colours net amounts; zero or no value black.
    public class ActProLossConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            double amount;
            if (value == null || !double.TryParse(System.Convert.ToString(value), out amount) || amount == 0)
                return new SolidColorBrush(Colors.Black);
            return new SolidColorBrush(amount < 0 ? Colors.Red : Colors.Blue);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
