// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Printing
{
    public partial class DocumentPreview : System.Windows.Controls.Control
    {
        public object Model { get; set; }
        public DevExpress.Xpf.Bars.BarManager BarManager { get; set; }
    }

    public partial class PrintableControlLink
    {
        public PrintableControlLink() { }
        public PrintableControlLink(DevExpress.Xpf.Printing.IPrintableControl printableControl) { }
        public void ExportToPdf(params object[] args) { }
        public System.Drawing.Printing.Margins Margins { get; set; }
        public event System.EventHandler CreateDocumentFinished;
        public event System.EventHandler CreateDocumentStarted;
        public System.Windows.DataTemplate PageHeaderTemplate { get; set; }
        /// <summary>
        /// Does nothing here, so CreateDocumentStarted and CreateDocumentFinished never fire; the
        /// DevExpress link builds the document and raises them. The export methods above and below
        /// write no file either.
        /// </summary>
        public void CreateDocument(params object[] args) { }
        public void ExportToCsv(params object[] args) { }
        public System.Windows.DataTemplate PageFooterTemplate { get; set; }
        public System.Windows.DataTemplate ReportHeaderTemplate { get; set; }
        public object PageHeaderData { get; set; }
        public object ReportHeaderData { get; set; }
        public System.Drawing.Printing.PaperKind PaperKind { get; set; }
        public System.Drawing.Size CustomPaperSize { get; set; }
        public event System.ComponentModel.AsyncCompletedEventHandler PrintCompleted;
        public bool Landscape { get; set; }
    }

    public partial class ReportServicePreviewModel
    {
        public DevExpress.DocumentServices.ServiceModel.IParameterContainer Parameters { get; set; }
        public void CreateDocument() { }
        public string ReportName { get; set; }
        public DevExpress.DocumentServices.ServiceModel.Client.IReportServiceClientFactory ServiceClientFactory { get; set; }
        public bool AutoShowParametersPanel { get; set; }
        public int ProgressValue { get; set; }
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        public void Clear() { }
    }

    public partial class LinkPreviewModel
    {
        public LinkPreviewModel() { }
        public LinkPreviewModel(DevExpress.Xpf.Printing.PrintableControlLink link) { }
    }

    public partial class DocumentPreviewWindow : System.Windows.Window
    {
    }

    public partial class XtraReportPreviewModel
    {
        public DevExpress.XtraReports.IReport Report { get; set; }
    }

    public partial class FaultEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial interface IDocumentPreviewModel
    {
    }

    public partial class PdfExporterOptions
    {
    }

    public partial interface IPrintableControl
    {
    }
}
