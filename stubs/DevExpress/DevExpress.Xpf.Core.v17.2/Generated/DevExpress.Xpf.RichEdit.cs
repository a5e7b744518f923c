// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.RichEdit
{
    public partial class RichEditControl : System.Windows.Controls.Control
    {
        public DevExpress.XtraRichEdit.RichEditControlOptionsBase Options { get; set; }
        public event DevExpress.XtraRichEdit.CalculateDocumentVariableEventHandler CalculateDocumentVariable;
        public string HtmlText { get; set; }
        /// <summary>
        /// Returns false and loads nothing, and GetService below always returns null; the
        /// DevExpress control loads the document and supplies its services.
        /// </summary>
        public bool LoadDocument(params object[] args) { return default(bool); }
        public DevExpress.Xpf.Bars.BarManager BarManager { get; set; }
        public DevExpress.Xpf.Ribbon.RibbonControl Ribbon { get; set; }
        public object CommandBarStyle { get; set; }
        public string Text { get; set; }
        public void SaveDocument(params object[] args) { }
        public DevExpress.XtraRichEdit.API.Native.MailMergeOptions CreateMailMergeOptions() { return default(DevExpress.XtraRichEdit.API.Native.MailMergeOptions); }
        public void MailMerge(params object[] args) { }
        public object GetService(System.Type serviceType) { return default(object); }
        public bool ReadOnly { get; set; }
        public DevExpress.XtraRichEdit.API.Native.Document Document { get; set; }
    }

    public partial class RichEditControlProvider : System.Windows.Controls.Control
    {
        public DevExpress.Xpf.RichEdit.RichEditControl RichEditControl { get; set; }
    }

    public partial class RichEditUICommand
    {
    }
}

namespace DevExpress.Xpf.RichEdit.UI
{
    public partial class GalleryStyleItem : DevExpress.Xpf.Ribbon.RibbonGalleryBarItem
    {
        public System.Windows.Input.ICommand Command { get; set; }
    }

    public partial class InsertMergeFieldsBarSubItem : DevExpress.Xpf.Bars.BarSubItem
    {
    }
}
