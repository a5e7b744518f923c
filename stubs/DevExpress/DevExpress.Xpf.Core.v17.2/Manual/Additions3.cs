// Stand-in: compile-time stand-in for the DevExpress WPF library: members the full trial compile of 003
// (and the requests of the parts using it) asked for. They hold values only.
using System;
using System.Windows;

namespace DevExpress.Xpf.Editors
{
    public partial class ButtonEdit
    {
        public object Content { get; set; }
    }
}

namespace DevExpress.Xpf.Grid
{
    public class BaseContainerValidateEditorEventArgs : EventArgs
    {
        public object Value { get; set; }
        public bool IsValid { get; set; }
    }
}
