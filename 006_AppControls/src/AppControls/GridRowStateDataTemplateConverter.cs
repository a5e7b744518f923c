/*
 * Turns a bound numeric change into display values for grid rows. With no converter parameter it
 * yields a colour brush chosen by the sign of the change. With a boolean parameter it yields a
 * Visibility that shows either negatives or non-negatives.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace AppControls
{
    public class GridRowStateDataTemplateConverter : IValueConverter
    {
        #region 构造函数 Constructor
        /// <summary>
        /// GridRowStateDataTemplateConverter
        /// </summary>
        public GridRowStateDataTemplateConverter() { }
        #endregion
        #region 实现接口 Implement interface 
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {

            double change = System.Convert.ToDouble(value);
            if (parameter == null)
            {
                string key = string.Empty;
                SolidColorBrush background = null;
                // Negative is red, positive green and zero black; NaN passes none of the three
                // tests, so null is returned.
                if (change < 0)
                {
                    background = new SolidColorBrush(Color.FromArgb(255, 255, 0, 0));
                }
                else if (change > 0)
                {
                    background = new SolidColorBrush(Color.FromArgb(255, 51, 153, 51));
                }
                else if (change == 0)
                {
                    background = new SolidColorBrush(Colors.Black);
                }
                return background;
            }
            else
            {
                // The parameter picks which sign is shown: true shows negatives only (-2.5 gives
                // Visible, 3 gives Collapsed), and false does the reverse, with zero counted as
                // non-negative.
                bool isVisible = System.Convert.ToBoolean(parameter);
                if (change < 0 && isVisible == true)
                {
                    return Visibility.Visible;
                }
                else if (change >= 0 && isVisible == true)
                {
                    return Visibility.Collapsed;
                }
                else if (change < 0 && isVisible == false)
                {
                    return Visibility.Collapsed;
                }
                else if (change >= 0 && isVisible == false)
                {
                    return Visibility.Visible;
                }
                else
                {
                    // Reached only when change is NaN, since every other double is either below
                    // zero or not.
                    return Visibility.Collapsed;
                }
            }
        }
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
        #endregion 实现接口 Implement interface 
    }
}
