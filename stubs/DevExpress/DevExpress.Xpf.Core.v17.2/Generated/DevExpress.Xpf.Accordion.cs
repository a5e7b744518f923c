// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Accordion
{
    public partial class AccordionItem : System.Windows.Controls.HeaderedContentControl
    {
        public System.Windows.Style ItemContainerStyle { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class AccordionControl : System.Windows.Controls.Control
    {
        public System.Collections.ObjectModel.ObservableCollection<object> Items { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public object ItemsSource { get; set; }
    }
}
