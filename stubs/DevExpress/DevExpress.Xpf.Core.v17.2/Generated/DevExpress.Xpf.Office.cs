// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Office.UI
{
    public partial class BarSplitButtonColorEditItem : DevExpress.Xpf.Bars.BarSplitButtonItem
    {
    }

    public partial class BarButtonColorEditItem : DevExpress.Xpf.Bars.BarButtonItem
    {
    }
}
