 /*
  * Maps an integer run status to a WPF brush for a one-way binding: 1 gives opaque green, and 0,
  * null or any other number gives a transparent brush. Being a MarkupExtension that returns
  * itself, it can be written inline in XAML without first being declared as a resource.
  */
 using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Markup;

namespace FenraTo.DayToDay.ShareIODemat
{
    public class GridRunTimeStatusConverter : MarkupExtension, IValueConverter
    {
        /// <summary>
        /// XAML asks the extension for its value, and handing back this instance makes the
        /// converter itself that value.
        /// </summary>
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, 
        object parameter, System.Globalization.CultureInfo culture) 
        {
            if (value != null)
            {
                // The value is unboxed as an int; status 1 is drawn in fully opaque pure green,
                // with ARGB set to 255, 0, 255, 0.
                if ((int)value == 1)
                    return new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
                else if ((int)value == 0)
                    return new SolidColorBrush(Colors.Transparent);
            }
            // Null, and any number other than 0 or 1, falls through to the same transparent brush
            // used for 0.
            return new SolidColorBrush(Colors.Transparent);
        } 

        // No need to implement converting back on a one-way binding 
        public object ConvertBack(object value, Type targetType,object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
