// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Data
{
    public partial class CustomSummaryEventArgs : System.EventArgs
    {
        public object TotalValue { get; set; }
        public object Item { get; set; }
        public object FieldValue { get; set; }
        public int RowHandle { get; set; }
        public DevExpress.Data.CustomSummaryProcess SummaryProcess { get; set; }
        /// <summary>
        /// Always null in this stub; in DevExpress it returns the named field's value for the row
        /// being summarized.
        /// </summary>
        public object GetValue(string fieldName) { return default(object); }
        public bool TotalValueReady { get; set; }
    }

    public static partial class DelayedExecutionExtension
    {
        public static void DelayedExecute(this object owner, System.Action action) { }
    }

    public enum UnboundColumnType { Integer, String, Decimal, DateTime, Bound }

    public enum SummaryItemType { Sum, Count, Custom }

    public delegate void CustomSummaryEventHandler(object sender, DevExpress.Data.CustomSummaryEventArgs e);

    public enum ColumnSortOrder { Ascending, None }

    public partial interface IDataColumnInfo
    {
    }

    public enum RowStatus { None }
}

namespace DevExpress.Data.Controls.ExpressionEditor
{
    public partial class ExpressionEditorContext
    {
    }
}

namespace DevExpress.Data.Filtering
{
    public enum FilterCondition { Contains }
}
