// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Grid
{
    [System.Windows.Markup.ContentProperty("Columns")]
    public partial class GridControl : DevExpress.Xpf.Grid.GridDataControlBase
    {
        public DevExpress.Xpf.Grid.GridColumnCollection Columns { get; } = new DevExpress.Xpf.Grid.GridColumnCollection();
        /// <summary>
        /// Always returns null and ignores both arguments, unlike DevExpress, which reads the
        /// cell's value for the given row handle and column.
        /// </summary>
        public object GetCellValue(int rowHandle, object column) { return default(object); }
        public object GetCellValueByListIndex(int listSourceRowIndex, object column) { return default(object); }
        /// <summary>
        /// Starts as null and nothing fills it in, whereas DevExpress gives a GridControl a default
        /// TableView when no view is set.
        /// </summary>
        public DevExpress.Xpf.Grid.GridViewBase View { get; set; }
        public void SetCellValue(int rowHandle, object column, object value) { }
        /// <summary>
        /// A plain settable value that starts at 0 and never follows the data, unlike DevExpress,
        /// where it reflects the rows currently visible.
        /// </summary>
        public int VisibleRowCount { get; set; }
        public DevExpress.Xpf.Grid.GridSummaryItemCollection TotalSummary { get; } = new DevExpress.Xpf.Grid.GridSummaryItemCollection();
        /// <summary>
        /// Does nothing here, while DevExpress reloads the rows from the data source.
        /// </summary>
        public void RefreshData() { }
        public void SetFocusedRowCellValue(object column, object value) { }
        public object CurrentItem { get; set; }
        public DevExpress.Xpf.Grid.GridSummaryItemCollection GroupSummary { get; } = new DevExpress.Xpf.Grid.GridSummaryItemCollection();
        public object GetFocusedRowCellValue(object column) { return default(object); }
        public DevExpress.Xpf.Grid.AutoGenerateColumnsMode AutoGenerateColumns { get; set; }
        /// <summary>
        /// Always false here, whereas DevExpress returns true for handles that refer to existing
        /// rows, so any code that checks a handle first takes the invalid branch.
        /// </summary>
        public bool IsValidRowHandle(int rowHandle) { return default(bool); }
        public object GetFocusedRow() { return default(object); }
        /// <summary>
        /// None of the events in this stub is ever raised, unlike DevExpress, which fires them as
        /// the grid's state changes.
        /// </summary>
        public event DevExpress.Xpf.Grid.CurrentItemChangedEventHandler CurrentItemChanged;
        public object GetRow(int rowHandle) { return default(object); }
        public void RefreshRow(int rowHandle) { }
        public int GetListIndexByRowHandle(int rowHandle) { return default(int); }
        public DevExpress.Xpf.Grid.GridSortInfoCollection SortInfo { get; } = new DevExpress.Xpf.Grid.GridSortInfoCollection();
        public event DevExpress.Xpf.Grid.CurrentColumnChangedEventHandler CurrentColumnChanged;
        public string GetCellDisplayText(int rowHandle, object column) { return default(string); }
        public void ClearColumnFilter(object column) { }
        public string GetFocusedRowCellDisplayText(object column) { return default(string); }
        public void SelectItem(int rowHandle) { }
        public System.Collections.IList VisibleItems { get; set; }
        public bool AutoPopulateColumns { get; set; }
        public int GetRowHandleByVisibleIndex(int visibleIndex) { return default(int); }
        public event System.Windows.RoutedEventHandler EndSorting;
        public System.Collections.ObjectModel.ObservableCollection<object> Bands { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public event DevExpress.Data.CustomSummaryEventHandler CustomSummary;
        public event DevExpress.Xpf.Grid.CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public bool IsGroupRowHandle(int rowHandle) { return default(bool); }
        public bool IsGrouped { get; set; }
        public object GetGroupSummaryValue(int rowHandle, DevExpress.Xpf.Grid.GridSummaryItem item) { return default(object); }
        public DevExpress.Xpf.Grid.MultiSelectMode SelectionMode { get; set; }
        public event System.Windows.RoutedEventHandler FilterChanged;
        public bool EnableSmartColumnsGeneration { get; set; }
        /// <summary>
        /// Starts as null here, whereas DevExpress exposes a live collection of the selected rows.
        /// </summary>
        public System.Collections.IList SelectedItems { get; set; }
        public int GetRowHandleByListIndex(int listIndex) { return default(int); }
        public event DevExpress.Xpf.Grid.CustomColumnSortEventHandler CustomColumnSort;
        /// <summary>
        /// Returns null instead of the array of selected row handles that DevExpress returns.
        /// </summary>
        public int[] GetSelectedRowHandles() { return default(int[]); }
        public bool AllowLiveDataShaping { get; set; }
        /// <summary>
        /// A settable static that starts at 0, which is also an ordinary row handle; in DevExpress
        /// it is a fixed special handle kept apart from data rows.
        /// </summary>
        public static int AutoFilterRowHandle { get; set; }
        public void ExpandAllGroups() { }
        public bool ShowGroupPanel { get; set; }
        public event System.Windows.RoutedEventHandler StartSorting;
        public object GetTotalSummaryValue(DevExpress.Xpf.Grid.GridSummaryItem item) { return default(object); }
        public bool ShowTotalSummary { get; set; }
        public bool ShowBandsPanel { get; set; }
        public object ClipboardCopyMode { get; set; }
        public event DevExpress.Xpf.Grid.SelectedItemChangedEventHandler SelectedItemChanged;
        public bool ShowSearchPanelFindButton { get; set; }
        public void EndDataUpdate() { }
        public event DevExpress.Xpf.Grid.GridSelectionChangedEventHandler SelectionChanged;
        public void SortBy(params object[] args) { }
        public void BeginDataUpdate() { }
        public event DevExpress.Xpf.Grid.ItemsSourceChangedEventHandler ItemsSourceChanged;
        public void GroupBy(params object[] args) { }
        public object FilterCriteria { get; set; }
        /// <summary>
        /// Null here, unlike the registered properties in DevExpress, so WPF throws
        /// ArgumentNullException when these fields are passed to GetValue, SetValue or binding
        /// calls.
        /// </summary>
        public static readonly System.Windows.DependencyProperty CurrentItemProperty = null;
        public static readonly System.Windows.DependencyProperty TotalSummarySourceProperty = null;
        public System.Windows.DependencyObject GetRowState(int rowHandle, params object[] args) { return default(System.Windows.DependencyObject); }
        public void CollapseAllGroups() { }
        public bool KeepCentered { get; set; }
        public static readonly System.Windows.DependencyProperty GroupSummarySourceProperty = null;
        public object GetRowByListIndex(int listIndex) { return default(object); }
        public static readonly System.Windows.DependencyProperty AutoGenerateColumnsProperty = null;
        public DevExpress.Data.DataController DataController { get; set; }
        public static readonly System.Windows.DependencyProperty ViewProperty = null;
        public static readonly System.Windows.DependencyProperty CurrentColumnProperty = null;
        public static readonly System.Windows.DependencyProperty ItemsSourceProperty = null;
        public static readonly System.Windows.DependencyProperty CurrentCellValueProperty = null;
        public static readonly System.Windows.DependencyProperty AutoPopulateColumnsProperty = null;
        public int GetRowLevelByVisibleIndex(int visibleIndex) { return default(int); }
    }

    public partial class GridColumn : DevExpress.Xpf.Grid.ColumnBase
    {
    }

    public partial class CellValueChangedEventArgs : DevExpress.Xpf.Grid.CellValueEventArgs
    {
        public object OldValue { get; set; }
        public DevExpress.Xpf.Grid.GridCell Cell { get; set; }
        public object NewValue { get; set; }
    }

    public partial class TableView : DevExpress.Xpf.Grid.GridViewBase
    {
        public event DevExpress.Xpf.Grid.CellValueChangedEventHandler CellValueChanging;
        public bool AutoWidth { get; set; }
        public System.Windows.Controls.ScrollBarVisibility HorizontalScrollbarVisibility { get; set; }
        public event DevExpress.Xpf.Grid.RowDoubleClickEventHandler RowDoubleClick;
        public DevExpress.Xpf.Bars.BarManagerActionCollection RowCellMenuCustomizations { get; } = new DevExpress.Xpf.Bars.BarManagerActionCollection();
        public event DevExpress.Xpf.Grid.FocusedRowChangedEventHandler FocusedRowChanged;
        public System.Collections.ObjectModel.ObservableCollection<object> FormatConditions { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public event DevExpress.Xpf.Grid.RowEventHandler RowUpdated;
        public System.Windows.Style PrintColumnHeaderStyle { get; set; }
        public bool ShowGroupedColumns { get; set; }
        public bool IsRowCellMenuEnabled { get; set; }
        public bool ShowAutoFilterRow { get; set; }
        public double FixedLineWidth { get; set; }
        public object QueryMoveNextRowOnTabKey { get; set; }
        public bool IsTabKeyNavigation { get; set; }
        public System.Windows.DataTemplate DataRowTemplate { get; set; }
        public DevExpress.Xpf.Grid.GroupSummaryDisplayMode PrintGroupSummaryDisplayMode { get; set; }
        public System.Windows.Style PrintCellStyle { get; set; }
        public bool ShowIndicator { get; set; }
        public bool PrintAllGroups { get; set; }
        public object TabKeyNavigation { get; set; }
        public event DevExpress.Xpf.Grid.GridMenuEventHandler ShowGridMenu;
        public bool PrintAutoWidth { get; set; }
        public double RowMinHeight { get; set; }
        public DevExpress.Xpf.Grid.GroupSummaryDisplayMode GroupSummaryDisplayMode { get; set; }
        public double IndicatorWidth { get; set; }
        public void ExportToXlsx(params object[] args) { }
        public bool AllowBestFit { get; set; }
        public double HeaderPanelMinHeight { get; set; }
    }

    public partial class ShowingEditorEventArgs : DevExpress.Xpf.Grid.CellValueEventArgs
    {
        public bool Cancel { get; set; }
        public object Editor { get; set; }
    }

    public partial class FormatCondition : System.Windows.FrameworkContentElement
    {
        public DevExpress.Xpf.Core.ConditionalFormatting.Format Format { get; set; }
        public string FieldName { get; set; }
        public string Expression { get; set; }
        public bool ApplyToRow { get; set; }
        public object Value1 { get; set; }
        public System.Windows.Media.Brush Background { get; set; }
        public DevExpress.Xpf.Core.ConditionalFormatting.ConditionRule ValueRule { get; set; }
        public System.Windows.Media.Brush Foreground { get; set; }
    }

    public delegate void CellValueChangedEventHandler(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e);

    [System.Windows.Markup.ContentProperty("Columns")]
    public partial class TreeListControl : DevExpress.Xpf.Grid.GridDataControlBase
    {
        public DevExpress.Xpf.Grid.TreeListView View { get; set; }
        public DevExpress.Xpf.Grid.GridColumnCollection Columns { get; } = new DevExpress.Xpf.Grid.GridColumnCollection();
    }

    public partial class GridCellMenuInfo : DevExpress.Xpf.Grid.GridMenuInfo
    {
        public DevExpress.Xpf.Grid.RowData Row { get; set; }
        public DevExpress.Xpf.Grid.GridColumn Column { get; set; }
    }

    public partial class RequestCellDisplayTemplateEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.EditGridCellData Cell { get; set; }
        public object Templates { get; set; }
    }

    public partial class DataControlBase : System.Windows.Controls.Control
    {
        public object ItemsSource { get; set; }
        public object SelectedItem { get; set; }
        public bool ShowLoadingPanel { get; set; }
        public static bool AllowInfiniteGridSize { get; set; }
        public string FilterString { get; set; }
        public DevExpress.Xpf.Grid.ColumnBase CurrentColumn { get; set; }
    }

    public delegate void RowDoubleClickEventHandler(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e);

    public partial class FocusedColumnChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.GridColumn OldColumn { get; set; }
        public DevExpress.Xpf.Grid.GridColumn NewColumn { get; set; }
    }

    public partial class GridMenuEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.GridMenuInfo MenuInfo { get; set; }
        public DevExpress.Xpf.Bars.BarManagerActionCollection Customizations { get; } = new DevExpress.Xpf.Bars.BarManagerActionCollection();
        public DevExpress.Xpf.Grid.GridMenuType MenuType { get; set; }
        public DevExpress.Xpf.Grid.GridMenuItemCollection Items { get; } = new DevExpress.Xpf.Grid.GridMenuItemCollection();
    }

    public partial class TreeListView : DevExpress.Xpf.Grid.DataViewBase
    {
        public event DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event DevExpress.Xpf.Grid.TreeList.TreeListNodeChangedEventHandler NodeChanged;
    }

    public partial class GridSummaryItem : System.Windows.FrameworkContentElement
    {
        public string FieldName { get; set; }
        public DevExpress.Data.SummaryItemType SummaryType { get; set; }
        public string DisplayFormat { get; set; }
        public string ShowInColumn { get; set; }
    }

    public partial class RowDoubleClickEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.TableViewHitInfo HitInfo { get; set; }
    }

    public delegate void ShowingEditorEventHandler(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e);

    public partial class GridCellValidationEventArgs : DevExpress.Xpf.Grid.GridRowValidationEventArgs
    {
        public DevExpress.Xpf.Grid.GridColumn Column { get; set; }
        public int RowHandle { get; set; }
        public object CellValue { get; set; }
    }

    public delegate void CurrentItemChangedEventHandler(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e);

    public partial class CurrentItemChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public object NewItem { get; set; }
        public object OldItem { get; set; }
    }

    public delegate void FocusedColumnChangedEventHandler(object sender, DevExpress.Xpf.Grid.FocusedColumnChangedEventArgs e);

    public enum ShowFilterPanelMode { Never, ShowAlways }

    public partial class EditorEventArgs : DevExpress.Xpf.Grid.CellValueEventArgs
    {
    }

    public partial class CurrentColumnChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.GridColumn OldColumn { get; set; }
        public DevExpress.Xpf.Grid.GridColumn NewColumn { get; set; }
    }

    public partial class FocusedRowChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public object NewRow { get; set; }
        public object OldRow { get; set; }
    }

    public partial class ColumnBase : DevExpress.Xpf.Grid.BaseColumn, DevExpress.Data.IDataColumnInfo
    {
        public System.Windows.Controls.ControlTemplate DisplayTemplate { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> TotalSummaries { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public DevExpress.Data.UnboundColumnType UnboundType { get; set; }
        public string UnboundExpression { get; set; }
        public string FieldName { get; set; }
        public DevExpress.XtraGrid.ColumnSortMode SortMode { get; set; }
        public System.Windows.Style CellStyle { get; set; }
        public DevExpress.Utils.DefaultBoolean AllowEditing { get; set; }
        public DevExpress.Xpf.Grid.GridColumnWidth Width { get; set; }
        /// <summary>
        /// Defaults to false here, while DevExpress columns start visible. AllowFocus, TabStop and
        /// ShowInColumnChooser likewise start false here but true in DevExpress.
        /// </summary>
        public bool Visible { get; set; }
        public bool ReadOnly { get; set; }
        public event DevExpress.Xpf.Grid.GridCellValidationEventHandler Validate;
        public System.Windows.DataTemplate HeaderTemplate { get; set; }
        public bool ShowInColumnChooser { get; set; }
        public int VisibleIndex { get; set; }
        public bool AllowFocus { get; set; }
        public System.Windows.DataTemplate CellTemplate { get; set; }
        public object HeaderToolTip { get; set; }
        public DevExpress.Xpf.Grid.FilterPopupMode FilterPopupMode { get; set; }
        public bool TabStop { get; set; }
        public System.Windows.HorizontalAlignment HorizontalHeaderContentAlignment { get; set; }
        public bool AllowUnboundExpressionEditor { get; set; }
        public string TotalSummaryText { get; set; }
        public DevExpress.Xpf.Grid.GridColumnWidthMode WidthMode { get; set; }
        public object HeaderCaption { get; set; }
        public double MinWidth { get; set; }
        public DevExpress.Data.ColumnSortOrder SortOrder { get; set; }
        public DevExpress.Xpf.Grid.DataViewBase View { get; set; }
        public System.Windows.Data.BindingBase Binding { get; set; }
        public DevExpress.Utils.DefaultBoolean AllowMoving { get; set; }
        public DevExpress.Xpf.Grid.AutoFilterCondition AutoFilterCondition { get; set; }
        public System.Windows.DataTemplate EditTemplate { get; set; }
        public DevExpress.Utils.DefaultBoolean AllowColumnFiltering { get; set; }
        /// <summary>
        /// Because FixedStyle here has only Left, a new column reads as fixed to the left, whereas
        /// DevExpress columns default to None.
        /// </summary>
        public DevExpress.Xpf.Grid.FixedStyle Fixed { get; set; }
    }

    public delegate void EditorEventHandler(object sender, DevExpress.Xpf.Grid.EditorEventArgs e);

    public delegate void CurrentColumnChangedEventHandler(object sender, DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs e);

    [System.Windows.Markup.ContentProperty("Columns")]
    public partial class GridControlBand : DevExpress.Xpf.Grid.BaseColumn
    {
        public int VisibleIndex { get; set; }
        public DevExpress.Xpf.Grid.GridColumnCollection Columns { get; } = new DevExpress.Xpf.Grid.GridColumnCollection();
        public bool Visible { get; set; }
        public System.Windows.HorizontalAlignment HorizontalHeaderContentAlignment { get; set; }
    }

    public partial class TreeListColumn : DevExpress.Xpf.Grid.ColumnBase
    {
    }

    public partial class BaseColumn : System.Windows.FrameworkContentElement
    {
        public DevExpress.Xpf.Editors.Settings.BaseEditSettings EditSettings { get; set; }
        public object Header { get; set; }
    }

    public enum FilterPopupMode { List, CheckedList }

    public delegate void GridMenuEventHandler(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e);

    public partial class GridViewBase : DevExpress.Xpf.Grid.DataViewBase
    {
    }

    public delegate void FocusedRowChangedEventHandler(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e);

    public partial class CellValueEventArgs : DevExpress.Xpf.Grid.RowEventArgs
    {
        public DevExpress.Xpf.Grid.GridColumn Column { get; set; }
        public object Value { get; set; }
    }

    public enum GridViewNavigationStyle { Cell, Row }

    public enum GridMenuType { Column, RowCell }

    public partial class RowEventArgs : System.Windows.RoutedEventArgs
    {
        public object Row { get; set; }
        public int RowHandle { get; set; }
    }

    public partial class DataViewBase : System.Windows.Controls.Control, DevExpress.Xpf.Printing.IPrintableControl
    {
        public int FocusedRowHandle { get; set; }
        public void ShowEditor() { }
        public DevExpress.Xpf.Grid.GridControl DataControl { get; set; }
        /// <summary>
        /// Always returns false and commits nothing, unlike DevExpress, which posts the pending
        /// edit and reports whether it succeeded.
        /// </summary>
        public bool CommitEditing(params object[] args) { return default(bool); }
        public static bool DisableOptimizedModeVerification { get; set; }
        public DevExpress.Xpf.Grid.ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public static readonly System.Windows.RoutedEvent UnboundExpressionEditorCreatedEvent = null;
        public object ColumnChooserState { get; set; }
        public bool AllowEditing { get; set; }
        public bool ShowGroupPanel { get; set; }
        /// <summary>
        /// Starts as null and never holds the view's visible columns, unlike the list that
        /// DevExpress provides.
        /// </summary>
        public System.Collections.Generic.IList<DevExpress.Xpf.Grid.GridColumn> VisibleColumns { get; set; }
        public event DevExpress.Xpf.Grid.CellValueChangedEventHandler CellValueChanged;
        public DevExpress.Xpf.Editors.Validation.BaseValidationError ValidationError { get; set; }
        public DevExpress.Xpf.Grid.GridControl Grid { get; set; }
        public void MoveLastRow() { }
        public void CloseEditor() { }
        public DevExpress.Xpf.Grid.RowData FocusedRowData { get; set; }
        public void DeleteRow(int rowHandle) { }
        public bool ShowTotalSummary { get; set; }
        public object FocusedRow { get; set; }
        public void MoveFirstRow() { }
        public DevExpress.Xpf.Editors.BaseEdit ActiveEditor { get; set; }
        public DevExpress.Xpf.Grid.DataControlPopupMenu GridMenu { get; set; }
        public void MoveNextRow() { }
        public DevExpress.Xpf.Grid.GridViewNavigationStyle NavigationStyle { get; set; }
        public void PostEditor() { }
        public DevExpress.Xpf.Grid.GridColumn FocusedColumn { get; set; }
        public void ValidateEditor() { }
    }

    public partial class CustomColumnDisplayTextEventArgs : DevExpress.Xpf.Grid.RowEventArgs
    {
        public string DisplayText { get; set; }
        public DevExpress.Xpf.Grid.GridColumn Column { get; set; }
    }

    public delegate void GridCellValidationEventHandler(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e);

    public enum AutoGenerateColumnsMode { None, RemoveOld, AddNew }

    public enum FixedStyle { Left }

    public partial class GridRowValidationEventArgs : DevExpress.Xpf.Editors.ValidationEventArgs
    {
        public GridRowValidationEventArgs() { }
        /// <summary>
        /// Ignores all four arguments, so Row stays null, whereas DevExpress keeps the row and row
        /// handle it is given.
        /// </summary>
        public GridRowValidationEventArgs(object source, object row, int rowHandle, DevExpress.Xpf.Grid.DataViewBase view) { }
        public object Row { get; set; }
    }

    public partial class ColumnHeaderClickEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.GridColumn Column { get; set; }
    }

    public enum GroupSummaryDisplayMode { AlignByColumns }

    public partial class CustomColumnSortEventArgs : System.Windows.RoutedEventArgs
    {
        public int Result { get; set; }
        public DevExpress.Xpf.Grid.GridColumn Column { get; set; }
        public int ListSourceRowIndex1 { get; set; }
        public int ListSourceRowIndex2 { get; set; }
    }

    public partial class DataControlPopupMenu
    {
        public DevExpress.Xpf.Grid.GridMenuInfo MenuInfo { get; set; }
    }

    public delegate void RowEventHandler(object sender, DevExpress.Xpf.Grid.RowEventArgs e);

    public delegate void CustomColumnDisplayTextEventHandler(object sender, DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs e);

    public delegate void CustomColumnSortEventHandler(object sender, DevExpress.Xpf.Grid.CustomColumnSortEventArgs e);

    public partial class GridControlColumnProviderBase
    {
        public static DevExpress.Xpf.Grid.GridControlColumnProviderBase GetColumnProvider(System.Windows.DependencyObject element) { return default(DevExpress.Xpf.Grid.GridControlColumnProviderBase); }
    }

    public delegate void GridSelectionChangedEventHandler(object sender, DevExpress.Xpf.Grid.GridSelectionChangedEventArgs e);

    public partial class GridSortInfoCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Grid.GridSortInfo>
    {
    }

    public delegate void SelectedItemChangedEventHandler(object sender, DevExpress.Xpf.Grid.SelectedItemChangedEventArgs e);

    public partial class SelectedItemChangedEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public delegate void ColumnHeaderClickEventHandler(object sender, DevExpress.Xpf.Grid.ColumnHeaderClickEventArgs e);

    public partial class GridCell
    {
    }

    public partial class GridColumnDataEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial class InvalidRowExceptionEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.ExceptionMode ExceptionMode { get; set; }
    }

    public static partial class DefaultColumnMenuItemNames
    {
        /// <summary>
        /// A settable static that starts as null here, while DevExpress holds a fixed menu item
        /// name in it.
        /// </summary>
        public static string ColumnChooser { get; set; }
    }

    public partial class GridTotalSummaryData
    {
        public object Value { get; set; }
    }

    public partial class GridSortInfo : System.Windows.FrameworkContentElement
    {
        public string FieldName { get; set; }
        public System.ComponentModel.ListSortDirection SortOrder { get; set; }
    }

    public partial class RowControl : System.Windows.Controls.Control
    {
    }

    public partial class GridSelectionChangedEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public enum BestFitMode { VisibleRows }

    public partial class FilterPopupEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public delegate void ItemsSourceChangedEventHandler(object sender, DevExpress.Xpf.Grid.ItemsSourceChangedEventArgs e);

    public partial class DefaultColumnMenuItemNamesBase
    {
        public static string ColumnChooser { get; set; }
    }

    public partial class ItemsSourceChangedEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public enum ClipboardMode { Formatted }

    public enum UseLightweightTemplates { All }

    public partial class CustomFilterDisplayTextEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public delegate void GridColumnDataEventHandler(object sender, DevExpress.Xpf.Grid.GridColumnDataEventArgs e);

    public enum AutoFilterCondition { Like }

    public partial class TreeListNodeChangedEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial class GridCellValidationError : DevExpress.Xpf.Editors.Validation.BaseValidationError
    {
    }

    public partial class TreeListCustomColumnDisplayTextEventArgs : DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs
    {
    }

    public partial class GridDataControlBase : DevExpress.Xpf.Grid.DataControlBase
    {
    }

    public partial class GridSummaryItemCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Grid.GridSummaryItem>
    {
    }

    public partial class TableViewHitInfo
    {
    }

    public partial class RowData
    {
    }

    public partial class EditGridCellData : DevExpress.Xpf.Grid.GridCellData
    {
    }

    public partial class GridCellData
    {
    }

    public partial class GridMenuInfo
    {
    }

    public partial class GridMenuItemCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Bars.BarItem>
    {
    }

    public enum GridColumnWidthMode { SetByEditSettings }

    /// <summary>
    /// The first member here is Multiple, so default(MultiSelectMode) is Multiple, whereas a
    /// DevExpress GridControl starts with SelectionMode set to None.
    /// </summary>
    public enum MultiSelectMode { Multiple, MultipleRow, None, Row }

    public enum ExceptionMode { NoAction }

    public partial class TreeListNode
    {
    }

    public partial class GridColumnHeader : System.Windows.Controls.ContentControl
    {
    }

    public partial class LightweightCellEditor : System.Windows.Controls.Control
    {
    }
}

namespace DevExpress.Xpf.Grid.ConditionalFormatting
{
    public partial class Format : DevExpress.Xpf.Core.ConditionalFormatting.Format
    {
        public System.Windows.FontWeight FontWeight { get; set; }
    }
}

namespace DevExpress.Xpf.Grid.DragDrop
{
    public partial class GridDropEventArgs : System.Windows.RoutedEventArgs
    {
        public System.Collections.IList DraggedRows { get; set; }
    }
}

namespace DevExpress.Xpf.Grid.LookUp
{
    public partial class LookUpEdit : DevExpress.Xpf.Editors.LookUpEditBase
    {
        public event System.Windows.RoutedEventHandler PopupOpened;
        /// <summary>
        /// Always returns null here instead of the GridControl that the editor shows in its popup.
        /// </summary>
        public DevExpress.Xpf.Grid.GridControl GetGridControl() { return default(DevExpress.Xpf.Grid.GridControl); }
        public bool AutoPopulateColumns { get; set; }
        public System.Windows.Controls.ControlTemplate PopupContentTemplate { get; set; }
        public object SelectedItemValue { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> SelectedItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public bool AutoComplete { get; set; }
        public double PopupWidth { get; set; }
        public double PopupHeight { get; set; }
        public bool ImmediatePopup { get; set; }
        public bool ShowSizeGrip { get; set; }
        public DevExpress.Xpf.Editors.BaseEditStyleSettings StyleSettings { get; set; }
        public void SelectAllItems(params object[] args) { }
        public bool IncrementalFiltering { get; set; }
        public DevExpress.Data.Filtering.FilterCondition FilterCondition { get; set; }
        public bool IsSynchronizedWithCurrentItem { get; set; }
        public void UnselectAllItems(params object[] args) { }
    }

    public partial class LookUpEditSettings : DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase
    {
        public string ValueMember { get; set; }
        public string DisplayMember { get; set; }
        public double PopupWidth { get; set; }
        public bool AutoComplete { get; set; }
        public bool ImmediatePopup { get; set; }
        public DevExpress.Xpf.Editors.EditorPlacement NullValueButtonPlacement { get; set; }
        public bool AutoPopulateColumns { get; set; }
        public double PopupHeight { get; set; }
        public bool IncrementalFiltering { get; set; }
    }

    public partial class SearchLookUpEditStyleSettings : DevExpress.Xpf.Editors.BaseEditStyleSettings
    {
        public bool IsTextEditable { get; set; }
        public bool AllowSorting { get; set; }
    }
}

namespace DevExpress.Xpf.Grid.TreeList
{
    public delegate void TreeListCustomColumnDisplayTextEventHandler(object sender, DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventArgs e);

    public partial class TreeListCustomColumnDisplayTextEventArgs : DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs
    {
        public DevExpress.Xpf.Grid.TreeListNode Node { get; set; }
    }

    public partial class TreeListNodeChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Grid.TreeListNode Node { get; set; }
    }

    public delegate void TreeListNodeChangedEventHandler(object sender, DevExpress.Xpf.Grid.TreeList.TreeListNodeChangedEventArgs e);
}
