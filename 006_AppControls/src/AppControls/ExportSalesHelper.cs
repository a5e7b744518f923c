using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: MyExportHelper takes the line break of the exported workbook from this table,
    /// which is not part of the source, so the member throws NotSupportedException.
    /// </summary>
    internal static class ExportSalesHelper
    {
        internal static string NewLineChar
        {
            get { throw new NotSupportedException("AppControls.ExportSalesHelper: the hidden table is not part of the source."); }
        }
    }
}
