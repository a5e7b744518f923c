// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.LayoutControl
{
    [System.Windows.Markup.ContentProperty("Content")]
    public partial class LayoutItem : System.Windows.Controls.Control
    {
        public object Label { get; set; }
        public object Content { get; set; }
        public System.Windows.DataTemplate LabelTemplate { get; set; }
        /// <summary>
        /// The DependencyProperty fields in this stub are null, whereas DevExpress registers real
        /// ones; passing them to SetValue, GetValue or a binding fails at run time.
        /// </summary>
        public static readonly System.Windows.DependencyProperty LabelProperty = null;
        public DevExpress.Xpf.LayoutControl.LayoutItemLabelPosition LabelPosition { get; set; }
        public static readonly System.Windows.DependencyProperty LabelPositionProperty = null;
        public static readonly System.Windows.DependencyProperty LabelVerticalAlignmentProperty = null;
        public static readonly System.Windows.DependencyProperty ContentProperty = null;
        public static readonly System.Windows.DependencyProperty LabelHorizontalAlignmentProperty = null;
    }

    public partial class LayoutGroup : System.Windows.Controls.Panel
    {
        public System.Windows.Controls.Orientation Orientation { get; set; }
        public object Header { get; set; }
        public DevExpress.Xpf.LayoutControl.LayoutGroupView View { get; set; }
        public System.Windows.DataTemplate HeaderTemplate { get; set; }
        public bool IsCollapsed { get; set; }
        public bool IsCollapsible { get; set; }
        public int SelectedTabIndex { get; set; }
        public double ItemSpace { get; set; }
        public bool IsLocked { get; set; }
        public System.Windows.Thickness Padding { get; set; }
        public DevExpress.Xpf.LayoutControl.LayoutItemLabelsAlignment ItemLabelsAlignment { get; set; }
        public static readonly System.Windows.DependencyProperty HeaderProperty = null;
        public static readonly System.Windows.DependencyProperty PaddingProperty = null;
        public static readonly System.Windows.DependencyProperty ItemLabelsAlignmentProperty = null;
        public static readonly System.Windows.DependencyProperty ViewProperty = null;
        public static readonly System.Windows.DependencyProperty HeaderTemplateProperty = null;
        public static readonly System.Windows.DependencyProperty IsCollapsedProperty = null;
        public static readonly System.Windows.DependencyProperty IsCollapsibleProperty = null;
        public static readonly System.Windows.DependencyProperty ItemSpaceProperty = null;
        public static readonly System.Windows.DependencyProperty OrientationProperty = null;
    }

    public partial class LayoutControl : DevExpress.Xpf.LayoutControl.LayoutGroup
    {
        public static readonly System.Windows.DependencyProperty AllowVerticalSizingProperty = null;
        public System.Windows.Style ItemStyle { get; set; }
    }

    public partial class Tile : System.Windows.Controls.ContentControl
    {
        /// <summary>
        /// Never raised in this stub, unlike the DevExpress tile, which raises it when clicked.
        /// </summary>
        public event System.EventHandler Click;
        public object Header { get; set; }
    }

    public enum LayoutGroupView { Group, GroupBox, Tabs }

    public partial class TileLayoutControl : DevExpress.Xpf.LayoutControl.FlowLayoutControl
    {
    }

    public partial class GroupBox : System.Windows.Controls.HeaderedContentControl
    {
        public object Header { get; set; }
    }

    public partial class FlowLayoutControl : System.Windows.Controls.Panel
    {
        public System.Collections.IEnumerable ItemsSource { get; set; }
        public System.Windows.DataTemplate ItemTemplate { get; set; }
        public System.Windows.Controls.Orientation Orientation { get; set; }
    }

    public partial class DataLayoutControl : DevExpress.Xpf.LayoutControl.LayoutControl
    {
        public object CurrentItem { get; set; }
    }

    public enum TileSize { Small, ExtraLarge, Large, ExtraSmall }

    public partial class LayoutControlItem : DevExpress.Xpf.LayoutControl.LayoutItem
    {
    }

    public partial class LayoutGroupCollection : System.Collections.ObjectModel.ObservableCollection<object>
    {
    }

    public enum LayoutItemLabelPosition { Top }

    public enum LayoutItemLabelsAlignment { Center }
}
