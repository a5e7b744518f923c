// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Bars
{
    public partial class BarButtonItem : DevExpress.Xpf.Bars.BarItem
    {
        /// <summary>
        /// Nothing in this stub raises ItemClick, so handlers never run; in DevExpress a click on
        /// the item's link raises it.
        /// </summary>
        public event DevExpress.Xpf.Bars.ItemClickEventHandler ItemClick;
        public object Content { get; set; }
        /// <summary>
        /// A plain property that is never executed here; in DevExpress it is a dependency property
        /// whose command runs when the item is clicked.
        /// </summary>
        public System.Windows.Input.ICommand Command { get; set; }
        public DevExpress.Xpf.Bars.GlyphSize GlyphSize { get; set; }
        public System.Windows.Media.ImageSource Glyph { get; set; }
    }

    public partial class BarCheckItem : DevExpress.Xpf.Bars.BarButtonItem
    {
    }

    public partial class GalleryItem : System.Windows.FrameworkContentElement
    {
        public bool IsChecked { get; set; }
    }

    public delegate void ItemClickEventHandler(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e);

    public partial class ItemClickEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Bars.BarItem Item { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class BarSubItem : DevExpress.Xpf.Bars.BarItem
    {
        public System.Windows.Input.ICommand Command { get; set; }
        public object Content { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Items { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class GalleryItemGroup : System.Windows.FrameworkContentElement
    {
        public System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Bars.GalleryItem> Items { get; } = new System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Bars.GalleryItem>();
    }

    public partial class BarButtonItemLink : DevExpress.Xpf.Bars.BarItemLink
    {
    }

    public partial class BarSplitButtonItem : DevExpress.Xpf.Bars.BarButtonItem
    {
        public object PopupControl { get; set; }
    }

    public partial class BarCheckItemLink : DevExpress.Xpf.Bars.BarButtonItemLink
    {
    }

    [System.Windows.Markup.ContentProperty("Groups")]
    public partial class Gallery : System.Windows.FrameworkContentElement
    {
        public System.Collections.ObjectModel.ObservableCollection<object> Groups { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public partial class GalleryDropDownPopupMenu : System.Windows.Controls.Control
    {
        public DevExpress.Xpf.Bars.Gallery Gallery { get; set; }
    }

    public partial class BarItem : System.Windows.FrameworkContentElement
    {
        /// <summary>
        /// Only stored in this stub; in DevExpress setting it false hides the item's links.
        /// </summary>
        public bool IsVisible { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Child")]
    public partial class BarManager : System.Windows.Controls.Control
    {
        public DevExpress.Xpf.Bars.BarItemCollection Items { get; } = new DevExpress.Xpf.Bars.BarItemCollection();
        public object BarsSource { get; set; }
        public DevExpress.Xpf.Bars.BarCollection Bars { get; } = new DevExpress.Xpf.Bars.BarCollection();
        /// <summary>
        /// Only stored here; in DevExpress true makes the manager create bar containers around its
        /// Child.
        /// </summary>
        public bool CreateStandardLayout { get; set; }
        public System.Windows.UIElement Child { get; set; }
    }

    public partial class BarEditItem : DevExpress.Xpf.Bars.BarItem
    {
        public System.Windows.Input.ICommand Command { get; set; }
        public object EditWidth { get; set; }
        public object Content { get; set; }
    }

    public partial class BarStaticItem : DevExpress.Xpf.Bars.BarItem
    {
    }

    public partial class BarItemLinkBase : System.Windows.FrameworkContentElement
    {
        public bool IsVisible { get; set; }
    }

    public enum GlyphSize { Small }

    public enum RibbonItemStyles { SmallWithText, Default, All, SmallWithoutText, Large }

    public partial class RemoveBarItemAndLinkAction : System.Windows.FrameworkContentElement
    {
        public string ItemName { get; set; }
    }

    public partial class BarSubItemLink : DevExpress.Xpf.Bars.BarItemLink
    {
    }

    public partial class BarEditItemLink : DevExpress.Xpf.Bars.BarItemLink
    {
    }

    public partial class BarItemLink : DevExpress.Xpf.Bars.BarItemLinkBase
    {
        public string BarItemName { get; set; }
    }

    public partial class BarSplitButtonEditItemLink : DevExpress.Xpf.Bars.BarEditItemLink
    {
    }

    public partial class BarSplitButtonItemLink : DevExpress.Xpf.Bars.BarButtonItemLink
    {
    }

    public partial class GalleryItemEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial class BarManagerActionCollection : System.Collections.ObjectModel.ObservableCollection<object>
    {
    }

    public delegate void GalleryItemEventHandler(object sender, DevExpress.Xpf.Bars.GalleryItemEventArgs e);

    public enum MDIMergeStyle { WhenLoadedOrChildActivated }

    public partial class BarItemCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Bars.BarItem>
    {
    }

    public partial class BarItemLinkCollection : System.Collections.ObjectModel.ObservableCollection<object>
    {
    }

    public partial class Bar : System.Windows.FrameworkContentElement
    {
    }

    public partial class BarCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Bars.Bar>
    {
    }
}
