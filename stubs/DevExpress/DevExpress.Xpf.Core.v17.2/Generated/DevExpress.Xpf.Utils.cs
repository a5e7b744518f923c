// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Utils
{
    public static partial class FocusHelper
    {
        public static System.Windows.IInputElement GetFocusedElement(params object[] args) { return default(System.Windows.IInputElement); }
    }
}
