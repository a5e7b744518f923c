using System;
using System.Windows;
using System.Windows.Data;

namespace AppControls
{
    /// <summary>
    /// Written from their callers (MyLogOut, MyMovingArrow), which bind a control's Visibility to
    /// the login style; the original converters are not in the source. The control shows only for
    /// its own LogoutType.
    /// </summary>
    public class LoginStyleDefaultConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return Equals(value, LogoutType.Default) ? Visibility.Visible : Visibility.Collapsed;
        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }

    public class LoginStyleHangingConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return Equals(value, LogoutType.Hanging) ? Visibility.Visible : Visibility.Collapsed;
        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
