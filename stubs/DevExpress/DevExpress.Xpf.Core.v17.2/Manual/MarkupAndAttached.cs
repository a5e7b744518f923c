// Stand-in: compile-time stand-in for the DevExpress WPF library: the markup extensions, attached
// properties and attached collections the project's XAML uses. They hold values only.
using System;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Markup;

namespace DevExpress.Xpf.Editors
{
    public class EnumItemsSource : MarkupExtension
    {
        public Type EnumType { get; set; }
        public override object ProvideValue(IServiceProvider serviceProvider) { return null; }
    }

    public class BoolToVisibilityConverter : MarkupExtension
    {
        public bool Invert { get; set; }
        public override object ProvideValue(IServiceProvider serviceProvider) { return null; }
    }
}

namespace DevExpress.Xpf.LayoutControl
{
    public partial class LayoutControl
    {
        /// <summary>
        /// These getters always return false and the setters drop the value here, unlike
        /// DevExpress, which stores them as attached properties on the element.
        /// </summary>
        public static bool GetAllowVerticalSizing(UIElement element) { return false; }
        public static void SetAllowVerticalSizing(UIElement element, bool value) { }
        public static bool GetAllowHorizontalSizing(UIElement element) { return false; }
        public static void SetAllowHorizontalSizing(UIElement element, bool value) { }
    }
}

namespace DevExpress.Xpf.Core.Serialization
{
    public static class DXSerializer
    {
        public static object GetStoreLayoutMode(DependencyObject obj) { return null; }
        public static void SetStoreLayoutMode(DependencyObject obj, object value) { }
    }
}

namespace DevExpress.Mvvm.UI.Interactivity
{
    public static class Interaction
    {
        public static ObservableCollection<object> GetBehaviors(DependencyObject obj) { return new ObservableCollection<object>(); }
    }
}
