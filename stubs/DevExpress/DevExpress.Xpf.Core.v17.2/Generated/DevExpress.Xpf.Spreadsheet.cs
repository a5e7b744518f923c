// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Spreadsheet
{
    public partial class SpreadsheetControl : System.Windows.Controls.Control
    {
        public DevExpress.Spreadsheet.Worksheet ActiveWorksheet { get; set; }
        /// <summary>
        /// Returns false and loads nothing here, unlike the DevExpress control, which loads the
        /// workbook; CloseCellEditor also always returns false.
        /// </summary>
        public bool LoadDocument(params object[] args) { return default(bool); }
        public DevExpress.Xpf.Spreadsheet.SpreadsheetControlOptions Options { get; set; }
        public bool CloseCellEditor(params object[] args) { return default(bool); }
    }

    public partial class SpreadsheetFormulaBarControl : System.Windows.Controls.Control
    {
        public DevExpress.Xpf.Spreadsheet.SpreadsheetControl SpreadsheetControl { get; set; }
    }
}

namespace DevExpress.Xpf.Spreadsheet.Internal
{
    public partial class SpreadsheetTabSelector : System.Windows.Controls.Control
    {
    }
}

namespace DevExpress.Xpf.Spreadsheet.UI
{
    public partial class InsertDefinedNamesBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertCubeFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertLookupAndReferenceFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertEngineeringFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertMathAndTrigonometryFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertCompatibilityFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class PaperKindBarListItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertInformationFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertDateAndTimeFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertFinancialFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertTextFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertLogicalFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }

    public partial class InsertStatisticalFunctionsBarSubItem : System.Windows.FrameworkContentElement
    {
    }
}
