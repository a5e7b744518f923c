// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Docking
{
    public partial class DocumentPanel : DevExpress.Xpf.Docking.LayoutPanel
    {
        public bool ShowRestoreButton { get; set; }
        public bool ShowMaximizeButton { get; set; }
        public bool ShowMinimizeButton { get; set; }
        public bool ShowBorder { get; set; }
        public DevExpress.Xpf.Docking.ClosingBehavior ClosingBehavior { get; set; }
        public bool ShowPinButton { get; set; }
        public bool FloatOnDoubleClick { get; set; }
        public string CustomizationCaption { get; set; }
        public bool Closed { get; set; }
        public bool ShowCloseButton { get; set; }
        public bool IsActive { get; set; }
        public bool AllowContextMenu { get; set; }
        public DevExpress.Xpf.Bars.MDIMergeStyle MDIMergeStyle { get; set; }
    }

    [System.Windows.Markup.ContentProperty("LayoutRoot")]
    public partial class DockLayoutManager : System.Windows.Controls.Control
    {
        public DevExpress.Xpf.Docking.LayoutGroup LayoutRoot { get; set; }
        /// <summary>
        /// None of these events is ever raised by this stub, while the library raises them as items
        /// collapse, close, hide and expand.
        /// </summary>
        public event DevExpress.Xpf.Docking.Base.DockItemCollapsedEventHandler DockItemCollapsed;
        public event DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler DockItemClosing;
        public event DevExpress.Xpf.Docking.Base.DockItemEventHandler DockItemHidden;
        public event DevExpress.Xpf.Docking.Base.DockItemExpandedEventHandler DockItemExpanded;
        public DevExpress.Xpf.Docking.DockController DockController { get; set; }
        public DevExpress.Xpf.Docking.BaseLayoutItem ActiveMDIItem { get; set; }
        public object ItemsSource { get; set; }
        /// <summary>
        /// A plain stored value here; setting ActiveDockItem in the library activates that item.
        /// </summary>
        public DevExpress.Xpf.Docking.BaseLayoutItem ActiveDockItem { get; set; }
        public event DevExpress.Xpf.Docking.Base.DockItemClosedEventHandler DockItemClosed;
    }

    public partial class DocumentGroup : DevExpress.Xpf.Docking.LayoutGroup
    {
        public object ControlBoxContent { get; set; }
        public bool DestroyOnClosingChildren { get; set; }
        public bool AllowMinimize { get; set; }
        public bool AllowActivate { get; set; }
        public DevExpress.Xpf.Docking.MDIStyle MDIStyle { get; set; }
        public bool AllowMaximize { get; set; }
        public bool AllowHide { get; set; }
        public DevExpress.Xpf.Docking.ClosingBehavior ClosingBehavior { get; set; }
        public bool DestroyContentOnTabSwitching { get; set; }
        public bool AllowDock { get; set; }
        public DevExpress.Xpf.Layout.Core.TabHeaderLayoutType TabHeaderLayoutType { get; set; }
        public bool AllowFloat { get; set; }
        public DevExpress.Xpf.Docking.ClosePageButtonShowMode ClosePageButtonShowMode { get; set; }
        public bool FloatOnDoubleClick { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class LayoutGroup : DevExpress.Xpf.Docking.BaseLayoutItem
    {
        /// <summary>
        /// SelectedTabIndex and SelectedItem are unrelated stored values here, whereas the library
        /// keeps them pointing at the same child.
        /// </summary>
        public int SelectedTabIndex { get; set; }
        public DevExpress.Xpf.Docking.BaseLayoutItem SelectedItem { get; set; }
        public System.Windows.Controls.Orientation Orientation { get; set; }
        public DevExpress.Xpf.Docking.BaseLayoutItemCollection Items { get; } = new DevExpress.Xpf.Docking.BaseLayoutItemCollection();
    }

    public partial class LayoutPanel : DevExpress.Xpf.Docking.BaseLayoutItem
    {
        public bool AllowClose { get; set; }
        public System.Windows.GridLength ItemHeight { get; set; }
        public bool ShowCaption { get; set; }
        public System.Windows.GridLength ItemWidth { get; set; }
    }

    public enum ClosingBehavior { ImmediatelyRemove }

    public partial class TabbedGroup : DevExpress.Xpf.Docking.LayoutGroup
    {
    }

    public static partial class DockLayoutManagerParameters
    {
        public static bool DisposePanelContentAfterRemovingPanel { get; set; }
    }

    public partial class BaseLayoutItem : System.Windows.Controls.HeaderedContentControl
    {
    }

    public enum ClosePageButtonShowMode { InActiveTabPageAndTabControlHeader }

    public enum MDIStyle { Tabbed }

    public partial class BaseLayoutItemCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Docking.BaseLayoutItem>
    {
    }

    public partial class DockController
    {
    }
}

namespace DevExpress.Xpf.Docking.Base
{
    public delegate void DockItemCancelEventHandler(object sender, DevExpress.Xpf.Docking.Base.ItemCancelEventArgs e);

    public partial class ItemCancelEventArgs : DevExpress.Xpf.Docking.Base.ItemEventArgs
    {
        public ItemCancelEventArgs() { }
        /// <summary>
        /// The item argument is dropped, so Item stays null, unlike the library, which stores it in
        /// the event data.
        /// </summary>
        public ItemCancelEventArgs(DevExpress.Xpf.Docking.BaseLayoutItem item) { }
        public bool Cancel { get; set; }
        public DevExpress.Xpf.Docking.BaseLayoutItem Item { get; set; }
    }

    public delegate void DockItemCollapsedEventHandler(object sender, DevExpress.Xpf.Docking.Base.DockItemCollapsedEventArgs e);

    public delegate void DockItemClosedEventHandler(object sender, DevExpress.Xpf.Docking.Base.DockItemClosedEventArgs e);

    public partial class DockItemActivatedEventArgs : DevExpress.Xpf.Docking.Base.ItemEventArgs
    {
        public DevExpress.Xpf.Docking.BaseLayoutItem Item { get; set; }
    }

    public partial class DockItemCollapsedEventArgs : DevExpress.Xpf.Docking.Base.ItemEventArgs
    {
    }

    public partial class DockItemExpandedEventArgs : DevExpress.Xpf.Docking.Base.ItemEventArgs
    {
    }

    public partial class DockItemClosedEventArgs : DevExpress.Xpf.Docking.Base.ItemEventArgs
    {
    }

    public partial class SelectedItemChangedEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial class ItemEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public delegate void DockItemExpandedEventHandler(object sender, DevExpress.Xpf.Docking.Base.DockItemExpandedEventArgs e);

    public delegate void DockItemEventHandler(object sender, DevExpress.Xpf.Docking.Base.ItemEventArgs e);

    public delegate void SelectedItemChangedEventHandler(object sender, DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs e);

    public partial class DockItemCancelEventArgs : DevExpress.Xpf.Docking.Base.ItemCancelEventArgs
    {
    }
}
