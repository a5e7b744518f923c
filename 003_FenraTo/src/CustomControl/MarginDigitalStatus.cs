namespace FenraTo.CustomControl
{
    /// <summary>
    /// The status tab of the margin run of DigitallySignedReports: the export-status control,
    /// whose columns the run points at the margin rows (IntializeValuecolumn("Margin")).
    /// </summary>
    public class MarginDigitalStatus : DuplexExportStatus
    {
    }
}
