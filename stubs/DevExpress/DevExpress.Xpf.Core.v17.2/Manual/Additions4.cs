// Stand-in: compile-time stand-in for the DevExpress WPF library: more members the code of 003 uses.
// They hold values only.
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

namespace DevExpress.Xpf.Editors
{
    public partial class LookUpEditBase
    {
        public System.Windows.Controls.ItemsPanelTemplate ItemsPanel { get; set; }
    }

    public partial class PopupBaseEdit
    {
        public System.Windows.Controls.ControlTemplate PopupContentTemplate { get; set; }
        public System.Windows.Controls.ControlTemplate PopupContentContainerTemplate { get; set; }
    }
}

namespace DevExpress.Xpf.Core
{
    public partial class DXTabControl
    {
        /// <summary>The tab holding the given item (null here: the stand-in holds no tabs).</summary>
        public DXTabItem GetTabItem(object item) { return default(DXTabItem); }
    }
}

namespace DevExpress.Xpf.Printing
{
    /// <summary>The progress of the document a report service preview makes.</summary>
    public class DocumentProgressState
    {
        public int ProgressValue { get; set; }
    }

    public partial class ReportServicePreviewModel
    {
        public DocumentProgressState DocumentProgress { get; } = new DocumentProgressState();
    }
}
