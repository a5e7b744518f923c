// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.XtraReports
{
    public partial interface IReport
    {
        void CreateDocument(params object[] args);
    }
}

namespace DevExpress.XtraReports.UI
{
    public partial class DetailBand : DevExpress.XtraReports.UI.Band
    {
        public float HeightF { get; set; }
        public DevExpress.XtraReports.UI.XRControlCollection Controls { get; } = new DevExpress.XtraReports.UI.XRControlCollection();
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        public string Name { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
    }

    public partial class XRLabel : DevExpress.XtraReports.UI.XRControl
    {
        public string Text { get; set; }
        public DevExpress.Utils.PointFloat LocationFloat { get; set; }
        public string Name { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
        public System.Drawing.SizeF SizeF { get; set; }
    }

    public partial class BottomMarginBand : DevExpress.XtraReports.UI.Band
    {
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        public string Name { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
        public float HeightF { get; set; }
    }

    public partial class TopMarginBand : DevExpress.XtraReports.UI.Band
    {
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
        public string Name { get; set; }
        public float HeightF { get; set; }
    }

    public partial class XtraReport : System.ComponentModel.Component
    {
    }

    public partial class Band : DevExpress.XtraReports.UI.XRControl
    {
    }

    public partial class XRControl
    {
    }
}
