// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.PdfViewer
{
    public partial class PdfViewerControl : System.Windows.Controls.Control
    {
        public object DocumentSource { get; set; }
        public bool ResetSettingsOnDocumentClose { get; set; }
        public object Document { get; set; }
        public DevExpress.Xpf.DocumentViewer.CommandBarStyle CommandBarStyle { get; set; }
        public DevExpress.Xpf.PdfViewer.PdfOutlinesViewerSettings OutlinesViewerSettings { get; set; }
        public DevExpress.Xpf.DocumentViewer.ZoomMode ZoomMode { get; set; }
    }

    public partial class PdfOutlinesViewerSettings : System.Windows.FrameworkContentElement
    {
        public DevExpress.Xpf.PdfViewer.PdfOutlinesViewerState OutlinesViewerState { get; set; }
    }

    public partial class PdfViewer : DevExpress.Xpf.PdfViewer.PdfViewerControl
    {
    }

    public enum PdfOutlinesViewerState { Expanded }
}
