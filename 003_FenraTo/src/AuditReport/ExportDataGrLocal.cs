using System;
using DevExpress.Xpf.Grid;

namespace FenraTo.AuditReport
{
    /// <summary>
    /// The audit screens' grid export: ExportDataGr with the operator line, and a constructor that
    /// exports the grid at once for the given period.
    /// </summary>
    public class ExportDataGrLocal : ExportDataGr
    {
        public string lcActName { get; set; }

        public ExportDataGrLocal()
        {
        }

        public ExportDataGrLocal(GridControl grid, DateTime fromDate, DateTime toDate, string heading, string operators, string fileName)
        {
            dGrid = grid;
            lcFromDate = fromDate.ToString("dd/MM/yyyy");
            lcToDate = toDate.ToString("dd/MM/yyyy");
            lcHeading = lcWorkSheetName = heading;
            lcOpeartor = lcActName = operators;
            lcExcelFileName = fileName;
            ExportData();
        }
    }
}
