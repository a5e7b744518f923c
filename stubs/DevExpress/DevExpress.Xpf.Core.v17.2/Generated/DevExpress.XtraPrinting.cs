// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.XtraPrinting
{
    public partial class PdfExportOptions
    {
    }

    public partial class PaddingInfo
    {
        public PaddingInfo() { }
        public PaddingInfo(int left, int right, int top, int bottom, float dpi) { }
    }

    public partial class CsvExportOptions
    {
    }

    public partial class ImageExportOptions
    {
        public System.Drawing.Imaging.ImageFormat Format { get; set; }
    }

    public enum TextAlignment { MiddleCenter }

    public partial class PdfSaveOptions
    {
    }

    public partial class CompositeLink
    {
    }
}

namespace DevExpress.XtraPrinting.Localization
{
    public static partial class PreviewLocalizer
    {
        public static string GetString(DevExpress.XtraPrinting.Localization.PreviewStringId id) { return default(string); }
    }

    public enum PreviewStringId { Msg_OpenFileQuestion, Msg_OpenFileQuestionCaption }
}
