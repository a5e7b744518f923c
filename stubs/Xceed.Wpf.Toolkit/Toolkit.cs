// Stand-in: compile-time stand-in for Xceed.Wpf.Toolkit, written from the project's own uses.
// It holds values only; no rendering or behaviour.
using System.Windows.Controls;
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit")]

namespace Xceed.Wpf.Toolkit
{
    public enum WindowStartupLocation { Center, Manual }

    public enum WindowState { Closed, Open }

    public class ChildWindow : ContentControl
    {
        public object Caption { get; set; }
        public bool? DialogResult { get; set; }
        public bool IsModal { get; set; }
        public WindowState WindowState { get; set; }
        public WindowStartupLocation WindowStartupLocation { get; set; }
        public event System.EventHandler Closed;
        public void Show() { }
        public void Close() { }
    }

    public class BusyIndicator : ContentControl
    {
        public bool IsBusy { get; set; }
        public object BusyContent { get; set; }
    }
}
