/*
 * Formats numeric strings for display through the VendorNameText format string: either a one-based
 * count or a padded vendor label, or one of two texts for zero versus non-zero.
 */
using System;
using System.Windows.Data;
using System.Globalization;
using System.Windows.Controls;

namespace TalteTra
{
    public class NumberGenerator : IValueConverter
    {
        
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            string data = "";

            if (parameter == null)
            {
                // Without a parameter, the value is read as a zero-based integer and shown one
                // higher, e.g. "4" becomes "5"; non-numeric or non-string values throw.
                data = (int.Parse(value as string) + 1).ToString();
            }
            else
            {
                // For example, value "12" with parameter "41" gives the header, then "   12"
                // (spaces to width 5), then "0000042"; texts longer than the width are not
                // truncated.
                data = LDStringManager.VendorNameHeader+value.ToString().PadLeft(5, ' ') + (int.Parse(parameter as string) + 1).ToString().PadLeft(7, '0');
                
            }
            return String.Format(LDStringManager.VendorNameText, data);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

    public class GetCorrelateValue : IValueConverter
    {

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            string data = "";
            // Zero selects the first text and every other integer selects the second.
            if (int.Parse(value as string) == 0)
            {
                data = LDStringManager.NumberGenerator0;
            }
            else
            {
                data = LDStringManager.NumberGenerator2;
            }
            return String.Format(LDStringManager.VendorNameText, data);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

}
