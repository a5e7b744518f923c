// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Ribbon
{
    [System.Windows.Markup.ContentProperty("Items")]
    public partial class RibbonPageGroup : System.Windows.FrameworkContentElement
    {
        public object Caption { get; set; }
        public bool IsVisible { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Items { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public partial class BackstageTabItem : System.Windows.Controls.ContentControl
    {
        public object ControlPane { get; set; }
        public object Content { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class BarButtonGroup : DevExpress.Xpf.Bars.BarItem
    {
        public System.Collections.ObjectModel.ObservableCollection<object> Items { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    [System.Windows.Markup.ContentProperty("Groups")]
    public partial class RibbonPage : System.Windows.FrameworkContentElement
    {
        public object Caption { get; set; }
        public bool IsSelected { get; set; }
        public bool IsVisible { get; set; }
        public DevExpress.Xpf.Ribbon.RibbonPageGroupCollection Groups { get; } = new DevExpress.Xpf.Ribbon.RibbonPageGroupCollection();
    }

    public partial class BarButtonGroupLink : DevExpress.Xpf.Bars.BarItemLink
    {
    }

    [System.Windows.Markup.ContentProperty("Pages")]
    public partial class RibbonPageCategory : DevExpress.Xpf.Ribbon.RibbonPageCategoryBase
    {
        public object Caption { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Categories")]
    public partial class RibbonControl : System.Windows.Controls.Control
    {
        public System.Collections.ObjectModel.ObservableCollection<object> PageHeaderItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public System.Collections.ObjectModel.ObservableCollection<object> ToolbarItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public DevExpress.Xpf.Ribbon.RibbonQuickAccessToolbarShowMode ToolbarShowMode { get; set; }
        public DevExpress.Xpf.Ribbon.RibbonStyle RibbonStyle { get; set; }
        public object ToolbarItemLinksSource { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Categories { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class BackstageViewControl : System.Windows.Controls.Control
    {
        /// <summary>
        /// Empty in this stub; the DevExpress backstage view closes itself.
        /// </summary>
        public void Close() { }
        public System.Collections.ObjectModel.ObservableCollection<object> Items { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public partial class RibbonStatusBarControl : System.Windows.Controls.Control
    {
        public System.Collections.ObjectModel.ObservableCollection<object> RightItemLinks { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public System.Collections.ObjectModel.ObservableCollection<object> LeftItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public System.Collections.ObjectModel.ObservableCollection<object> LeftItemLinks { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public object RightItemLinksSource { get; set; }
        public object LeftItemLinksSource { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> RightItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    [System.Windows.Markup.ContentProperty("Pages")]
    public partial class RibbonDefaultPageCategory : DevExpress.Xpf.Ribbon.RibbonPageCategoryBase
    {
    }

    public partial class RibbonPropertyChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public object NewValue { get; set; }
    }

    public partial class RibbonGalleryBarItemLink : DevExpress.Xpf.Bars.BarItemLink
    {
    }

    public partial class RibbonPageCategoryBase : System.Windows.FrameworkContentElement
    {
        /// <summary>
        /// Null here, unlike the registered dependency property in DevExpress.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ColorProperty = null;
        public DevExpress.Xpf.Ribbon.RibbonPageCollection Pages { get; } = new DevExpress.Xpf.Ribbon.RibbonPageCollection();
    }

    public delegate void RibbonPropertyChangedEventHandler(object sender, DevExpress.Xpf.Ribbon.RibbonPropertyChangedEventArgs e);

    public partial class BackstageButtonItem : System.Windows.Controls.ContentControl
    {
    }

    public partial class BackstageSeparatorItem : System.Windows.Controls.Control
    {
    }

    public partial class RibbonGalleryBarItem : DevExpress.Xpf.Bars.BarItem
    {
    }

    public partial class RibbonPageGroupCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Ribbon.RibbonPageGroup>
    {
    }

    public partial class RibbonPageCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Ribbon.RibbonPage>
    {
    }

    public enum RibbonQuickAccessToolbarShowMode { Hide }

    public enum RibbonStyle { Office2010 }
}
