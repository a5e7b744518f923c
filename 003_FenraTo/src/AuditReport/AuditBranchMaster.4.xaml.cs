using AppControls;
using System;
using System.Windows;

namespace FenraTo.AuditReport
{
    public partial class AuditBranchMaster : BaseControl
    {
    }

    /// <summary>
    /// Converts a grid cell value to a TextAlignment: digit-only text goes right, other text goes
    /// left.
    /// </summary>
    public class HorizontalLeftRight : System.Windows.Data.IValueConverter
    {
        public object Convert(object value, System.Type targetType, object parameter,
           System.Globalization.CultureInfo culture)
        {
            TextAlignment alignment;
            if (System.Convert.ToString(value) != null)
            {
                // Matches whole strings of one or more digits only. "1250" goes right; "12.50",
                // "-5", "1,250" and empty text go left. In .NET, \d also matches non-ASCII Unicode
                // digits.
                var regex = new System.Text.RegularExpressions.Regex("^\\d+$");
                if (regex.IsMatch(System.Convert.ToString(value)))
                    alignment = TextAlignment.Right;
                else
                    alignment = TextAlignment.Left;
            }
            else
                alignment = TextAlignment.Center;
            return alignment;
        }

        public object ConvertBack(object value, System.Type targetType, object parameter,
             System.Globalization.CultureInfo culture)
        {
            // Uses the same digit test as Convert but returns a HorizontalAlignment instead of a
            // TextAlignment.
            HorizontalAlignment alignment;
            if (System.Convert.ToString(value) != null)
            {
                var regex = new System.Text.RegularExpressions.Regex("^\\d+$");
                if (regex.IsMatch(System.Convert.ToString(value)))
                    alignment = HorizontalAlignment.Right;
                else
                    alignment = HorizontalAlignment.Left;
            }
            else
                alignment = HorizontalAlignment.Center;
            return alignment;
        }
    }
}
