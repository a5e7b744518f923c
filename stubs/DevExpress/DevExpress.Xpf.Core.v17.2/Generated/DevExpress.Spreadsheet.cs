// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Spreadsheet
{
    public partial interface Worksheet
    {
        string Name { get; set; }
        DevExpress.Spreadsheet.Range GetDataRange();
    }

    public static partial class WorksheetExtensions
    {
        public static DevExpress.Spreadsheet.Export.DataTableExporter CreateDataTableExporter(this DevExpress.Spreadsheet.Worksheet sheet, params object[] args) { return default(DevExpress.Spreadsheet.Export.DataTableExporter); }
        public static System.Data.DataTable CreateDataTable(this DevExpress.Spreadsheet.Worksheet sheet, DevExpress.Spreadsheet.Range range, bool rangeHasHeaders) { return default(System.Data.DataTable); }
    }

    public partial interface Range
    {
    }
}
