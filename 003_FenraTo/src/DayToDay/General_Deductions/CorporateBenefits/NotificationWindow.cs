using System.Windows;
using System.Windows.Controls;

namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    /// <summary>
    /// A small window the bonus allocation shows while a request is pending ("Sending Request...")
    /// and closes when the reply or an error arrives.
    /// </summary>
    public class NotificationWindow : Window
    {
        public NotificationWindow(string vMessage)
        {
            Content = new TextBlock { Text = vMessage, Margin = new Thickness(20) };
            SizeToContent = SizeToContent.WidthAndHeight;
            ResizeMode = ResizeMode.NoResize;
            WindowStyle = WindowStyle.ToolWindow;
            WindowStartupLocation = WindowStartupLocation.CenterScreen;
        }
    }
}
