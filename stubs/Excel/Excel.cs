// Stand-in: compile-time stand-in for Microsoft.Office.Interop.Excel, written from the project's own uses.
// The code gets the Excel application from COM (Activator.CreateInstance of Excel's class id); these are
// only the interface shapes it calls. Nothing here implements them.
namespace Microsoft.Office.Interop.Excel
{
    public interface Application
    {
        bool Visible { get; set; }
        Workbooks Workbooks { get; }
    }

    public interface Workbooks
    {
        Workbook Open(string Filename, object UpdateLinks, object ReadOnly, object Format, object Password,
            object WriteResPassword, object IgnoreReadOnlyRecommended, object Origin, object Delimiter, object Editable,
            object Notify, object Converter, object AddToMru, object Local, object CorruptLoad);
    }

    public interface _Workbook
    {
    }

    public interface Workbook : _Workbook
    {
    }
}
