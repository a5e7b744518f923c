// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.XtraReports
{
    public interface IReport
    {
        void CreateDocument(params object[] args);
    }
}

namespace DevExpress.XtraReports.UI
{
    public partial class DetailBand : DevExpress.XtraReports.UI.Band
    {
        public object HeightF { get; set; }
        public object Controls { get; set; }
        public object TextAlignment { get; set; }
        public string Name { get; set; }
        public System.Windows.Thickness Padding { get; set; }
    }

    public partial class XRLabel : DevExpress.XtraReports.UI.XRControl
    {
        public string Text { get; set; }
        public object LocationFloat { get; set; }
        public string Name { get; set; }
        public System.Windows.Thickness Padding { get; set; }
        public object SizeF { get; set; }
    }

    public partial class BottomMarginBand : DevExpress.XtraReports.UI.Band
    {
        public object TextAlignment { get; set; }
        public string Name { get; set; }
        public System.Windows.Thickness Padding { get; set; }
        public object HeightF { get; set; }
    }

    public partial class TopMarginBand : DevExpress.XtraReports.UI.Band
    {
        public object TextAlignment { get; set; }
        public System.Windows.Thickness Padding { get; set; }
        public string Name { get; set; }
        public object HeightF { get; set; }
    }

    public partial class XtraReport : System.ComponentModel.Component
    {
        public void Dispose(bool disposing) { }
    }

    public partial class Band : DevExpress.XtraReports.UI.XRControl
    {
    }

    public partial class XRControl
    {
    }
}
