// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.DocumentViewer
{
    public enum CommandBarStyle { Bars }

    public enum ZoomMode { FitToWidth }
}
