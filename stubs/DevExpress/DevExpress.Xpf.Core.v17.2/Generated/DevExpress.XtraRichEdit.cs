// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.XtraRichEdit
{
    public partial class RichEditDocumentServer
    {
        /// <summary>
        /// Loads nothing and returns false; MailMerge below does nothing, so
        /// CalculateDocumentVariable is never raised, and CreateMailMergeOptions returns null,
        /// whereas DevExpress returns a new options object.
        /// </summary>
        public bool LoadDocument(params object[] args) { return default(bool); }
        public event DevExpress.XtraRichEdit.CalculateDocumentVariableEventHandler CalculateDocumentVariable;
        public void MailMerge(params object[] args) { }
        public DevExpress.XtraRichEdit.API.Native.MailMergeOptions CreateMailMergeOptions() { return default(DevExpress.XtraRichEdit.API.Native.MailMergeOptions); }
        public DevExpress.XtraRichEdit.RichEditControlOptionsBase Options { get; set; }
        public DevExpress.XtraRichEdit.API.Native.Document Document { get; set; }
    }

    public partial class CalculateDocumentVariableEventArgs : System.EventArgs
    {
        public DevExpress.XtraRichEdit.ArgumentCollection Arguments { get; set; }
        public object Value { get; set; }
        public string VariableName { get; set; }
        public bool Handled { get; set; }
    }

    public enum DocumentFormat { Doc }

    public delegate void CalculateDocumentVariableEventHandler(object sender, DevExpress.XtraRichEdit.CalculateDocumentVariableEventArgs e);

    public partial class RichEditMailMergeOptions : DevExpress.XtraRichEdit.API.Native.MailMergeOptions
    {
        public object DataSource { get; set; }
        public bool ViewMergedData { get; set; }
        public int ActiveRecord { get; set; }
    }

    public partial class RichEditControlOptionsBase
    {
        public DevExpress.XtraRichEdit.RichEditMailMergeOptions MailMerge { get; set; }
    }

    public partial class MergeFieldName
    {
    }

    public partial interface IRichEditDocumentServer
    {
    }

    public partial class CustomizeMergeFieldsEventArgs : System.EventArgs
    {
        public DevExpress.XtraRichEdit.MergeFieldName[] MergeFieldsNames { get; set; }
    }

    public partial class RichEditMailMergeOptionsBase
    {
    }
}

namespace DevExpress.XtraRichEdit.API.Native
{
    public partial class MailMergeOptions
    {
        public DevExpress.XtraRichEdit.API.Native.MergeMode MergeMode { get; set; }
        public bool HeaderFooterLinkToPrevious { get; set; }
    }

    public enum MergeMode { JoinTables, NewSection }

    public partial class Document
    {
    }
}
