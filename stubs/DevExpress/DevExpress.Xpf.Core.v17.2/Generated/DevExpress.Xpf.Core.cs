// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Core
{
    public partial class DXTabItem : System.Windows.Controls.HeaderedContentControl
    {
        public bool IsSelected { get; set; }
        public DevExpress.Utils.DefaultBoolean AllowHide { get; set; }
    }

    public partial class DXTabControl : DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>
    {
        public int SelectedIndex { get; set; }
        public object SelectedItem { get; set; }
        public event DevExpress.Xpf.Core.TabControlSelectionChangedEventHandler SelectionChanged;
        public DevExpress.Xpf.Core.DXTabItem SelectedTabItem { get; set; }
        /// <summary>
        /// Empty here, so the tab stays; the library's DXTabControl removes the given item's tab.
        /// </summary>
        public void RemoveTabItem(object item) { }
        public event DevExpress.Xpf.Core.TabControlTabHidingEventHandler TabHiding;
        public event DevExpress.Xpf.Core.TabControlSelectionChangingEventHandler SelectionChanging;
        /// <summary>
        /// Always gives null in this stub, while the library returns the DXTabItem at that index.
        /// </summary>
        public DevExpress.Xpf.Core.DXTabItem GetTabItem(int index) { return default(DevExpress.Xpf.Core.DXTabItem); }
        public void HideTabItem(object item, params object[] args) { }
        public DevExpress.Xpf.Core.TabContentCacheMode TabContentCacheMode { get; set; }
    }

    public partial class DXWindow : System.Windows.Window
    {
    }

    public static partial class FrameworkElementExtensions
    {
        public static void SetToolTip(this System.Windows.FrameworkElement element, object toolTip) { }
        public static void SetLeft(System.Windows.FrameworkElement element, double value) { }
        public static void SetTop(System.Windows.FrameworkElement element, double value) { }
    }

    public static partial class ThemeManager
    {
        /// <summary>
        /// Only stores the name here; setting it in the library applies the theme and raises
        /// ApplicationThemeChanged.
        /// </summary>
        public static string ApplicationThemeName { get; set; }
        public static event DevExpress.Xpf.Core.ThemeChangedRoutedEventHandler ApplicationThemeChanged;
    }

    public partial class GroupFrame : System.Windows.Controls.HeaderedContentControl
    {
    }

    public static partial class Keyboard2
    {
        public static bool IsShiftPressed { get; set; }
        public static bool IsControlPressed { get; set; }
        public static bool IsAltPressed { get; set; }
    }

    public partial class FloatingContainerParameters
    {
        public string Title { get; set; }
        public DialogClosedDelegate ClosedDelegate { get; set; }
        public bool AllowSizing { get; set; }
        public bool ShowModal { get; set; }
    }

    public partial class Theme
    {
        public Theme() { }
        public Theme(string name) { }
        /// <summary>
        /// Always null here, even after RegisterTheme, which keeps nothing; the library returns the
        /// registered theme of that name.
        /// </summary>
        public static DevExpress.Xpf.Core.Theme FindTheme(string name) { return default(DevExpress.Xpf.Core.Theme); }
        public static void RegisterTheme(DevExpress.Xpf.Core.Theme theme) { }
        public bool IsStandard { get; set; }
    }

    public partial class TabControlSelectionChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public object NewSelectedItem { get; set; }
        public object OldSelectedItem { get; set; }
        public int NewSelectedIndex { get; set; }
    }

    public delegate void TabControlSelectionChangedEventHandler(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e);

    public partial class FloatingContainer : System.Windows.Controls.Control
    {
        public static object ShowDialogContent(params object[] args) { return default(object); }
    }

    public partial class ThemeChangedRoutedEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public delegate void ThemeChangedRoutedEventHandler(System.Windows.DependencyObject sender, DevExpress.Xpf.Core.ThemeChangedRoutedEventArgs e);

    public partial class WaitIndicator : System.Windows.Controls.ContentControl
    {
    }

    public partial class TabControlTabHidingEventArgs : System.Windows.RoutedEventArgs
    {
        public TabControlTabHidingEventArgs() { }
        /// <summary>
        /// Both arguments are dropped here, so TabIndex stays 0, whereas the library's constructor
        /// sets it from tabIndex.
        /// </summary>
        public TabControlTabHidingEventArgs(int tabIndex, object item) { }
        public int TabIndex { get; set; }
        public bool Cancel { get; set; }
    }

    public enum TransitionEffect { Ripple }

    public static partial class ApplicationThemeHelper
    {
        public static string ApplicationThemeName { get; set; }
    }

    public partial class TabControlSelectionChangingEventArgs : System.Windows.RoutedEventArgs
    {
        public int NewSelectedIndex { get; set; }
        public int OldSelectedIndex { get; set; }
        public object OldSelectedItem { get; set; }
    }

    public partial class DefaultColumnChooserState
    {
    }

    public static partial class DXMessageBox
    {
        /// <summary>
        /// Shows nothing and gives MessageBoxResult.None, while the library shows a dialog and
        /// returns the user's choice.
        /// </summary>
        public static System.Windows.MessageBoxResult Show(params object[] args) { return default(System.Windows.MessageBoxResult); }
    }

    public delegate void TabControlTabHidingEventHandler(object sender, DevExpress.Xpf.Core.TabControlTabHidingEventArgs e);

    public delegate void TabControlSelectionChangingEventHandler(object sender, DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs e);

    public enum TabContentCacheMode { None }

    public partial class ContentControlBase : System.Windows.Controls.ContentControl
    {
    }

    public enum ScrollAnimationMode { EaseInOut }

    public partial class PopupBase : System.Windows.Controls.Primitives.Popup
    {
    }
}

namespace DevExpress.Xpf.Core.ConditionalFormatting
{
    public partial class Format
    {
        public System.Windows.Media.Brush Foreground { get; set; }
        public System.Windows.Media.Brush Background { get; set; }
    }

    public enum ConditionRule { Equal }
}

namespace DevExpress.Xpf.Core.Native
{
    public static partial class LayoutHelper
    {
        public static System.Windows.FrameworkElement FindElementByName(System.Windows.FrameworkElement root, string name) { return default(System.Windows.FrameworkElement); }
        public static System.Windows.FrameworkElement FindElement(System.Windows.FrameworkElement root, System.Predicate<System.Windows.FrameworkElement> predicate) { return default(System.Windows.FrameworkElement); }
        public static void ForEachElement(System.Windows.FrameworkElement root, System.Action<System.Windows.FrameworkElement> action) { }
        public static T FindParentObject<T>(System.Windows.DependencyObject child) { return default(T); }
        public static T FindElementByType<T>(System.Windows.FrameworkElement root) { return default(T); }
        public static bool IsChildElement(System.Windows.DependencyObject root, System.Windows.DependencyObject element) { return default(bool); }
        public static T FindLayoutOrVisualParentObject<T>(System.Windows.DependencyObject child) { return default(T); }
        public static bool IsChildElementEx(System.Windows.DependencyObject root, System.Windows.DependencyObject element) { return default(bool); }
    }

    public partial class SaveFileDialog
    {
        public System.IO.Stream OpenFile() { return default(System.IO.Stream); }
        public bool? ShowDialog() { return default(bool?); }
        public string SafeFileName { get; set; }
        public string Filter { get; set; }
        public string DefaultFileName { get; set; }
    }
}
