// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.NavBar
{
    [System.Windows.Markup.ContentProperty("Content")]
    public partial class NavBarGroup : System.Windows.FrameworkContentElement
    {
        public object Header { get; set; }
        public object Content { get; set; }
        public object DisplaySource { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Groups")]
    public partial class NavBarControl : System.Windows.Controls.Control
    {
        public object View { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Groups { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public partial class NavigationPaneView : System.Windows.FrameworkContentElement
    {
        public bool IsExpandButtonVisible { get; set; }
    }
}
