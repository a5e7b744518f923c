/*
 * Turns a string status into a brush for a grid binding: "Y" or "A" gives green, and any other
 * value gives transparent, including null and empty. The converter only works one way.
 */
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using System;
using System.Windows.Data;
using System.Windows.Media;
namespace FenraTo.MainReport.TransactionBook
{
    public class CashbankLogGridRunTimeStatusConverter : System.Windows.Markup.MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            // Returning the instance lets XAML use the converter inline as a markup extension,
            // with no resource entry needed.
            return this;
        }
        public object Convert(object value, Type targetType,
           object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                
                // The cast throws InvalidCastException if the bound value is not a string.
                if ((string)value == "Y" || (string)value== "A")
                {
                    return new SolidColorBrush(Colors.Green);
                }
                
                if ((string)value != "")
                {
                    return new SolidColorBrush(Colors.Transparent);
                }
            }

            return new SolidColorBrush(Colors.Transparent);

        }

        public object ConvertBack(object value, Type targetType,
            object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }


    }
}
