// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.WindowsUI
{
    public partial class FlipView : System.Windows.Controls.ItemsControl
    {
    }
}
