// Stand-in: compile-time stand-in for the DevExpress WPF library: members the full trial compile of 003
// asked for in the third round. They hold values only.
using System;
using System.Windows;

namespace DevExpress.Xpf.Core
{
    /// <summary>The callback FloatingContainerParameters.ClosedDelegate takes: the dialog's result.</summary>
    public delegate void DialogClosedDelegate(bool? dialogResult);
}

namespace DevExpress.Xpf.RichEdit
{
    public partial class RichEditControl
    {
        /// <summary>Named by one caller (003 LetterLayoutSave); nothing is focused here.</summary>
        public void FocusKeyCodeTextBox() { }
    }
}
