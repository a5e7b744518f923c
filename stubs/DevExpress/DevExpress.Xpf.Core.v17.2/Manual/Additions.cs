// Stand-in: compile-time stand-in for the DevExpress WPF library: members and types the project's code
// uses beyond the generated list. They hold values only; no behaviour.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace DevExpress.Xpf.Grid
{
    public class GridColumnCollection : ObservableCollection<GridColumn>
    {
        /// <summary>
        /// Always returns null, as does GetColumnByFieldName, while the DevExpress collection
        /// returns the column bound to that field name.
        /// </summary>
        public GridColumn this[string fieldName] { get { return null; } }
        public GridColumn GetColumnByFieldName(string fieldName) { return null; }
    }

    public partial class ColumnBase
    {
        public Type FieldType { get; set; }
        public int GroupIndex { get; set; }
        public object AutoFilterValue { get; set; }
    }

    public partial class DataViewBase
    {
        public virtual void ShowUnboundExpressionEditor(ColumnBase column) { }
    }

    public partial class GridViewBase
    {
        public GridColumnCollection Columns { get; } = new GridColumnCollection();
    }

    public partial class TableView
    {
        public event EditorEventHandler HiddenEditor;
        public event EditorEventHandler ShownEditor;
        public event ShowingEditorEventHandler ShowingEditor;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event ColumnHeaderClickEventHandler ColumnHeaderClick;
        public event GridRowValidationEventHandler ValidateRow;
        public event FilterPopupEventHandler ShowFilterPopup;
        /// <summary>
        /// These TableView methods have empty bodies and the events above are never raised in this
        /// stub, whereas the DevExpress view edits rows, moves focus and raises them.
        /// </summary>
        public void CancelRowEdit() { }
        public void MoveNextCell() { }
        public void MovePrevCell() { }
        public void HideColumnChooser() { }
        public void SelectRow(int rowHandle) { }
        public void BestFitColumns() { }
        public void AddNewRow() { }
        public void RaiseEventInOriginationView(RoutedEventArgs e) { }
        public bool AllowSorting { get; set; }
        public bool AllowGrouping { get; set; }
        public bool AllowFilterEditor { get; set; }
        public bool AllowFixedColumnMenu { get; set; }
        public bool AllowPerPixelScrolling { get; set; }
        public bool SearchPanelClearOnClose { get; set; }
        public DataTemplate RowIndicatorContentTemplate { get; set; }
        public DataTemplate ColumnHeaderCustomizationAreaTemplate { get; set; }
        public IList<GridColumn> GroupedColumns { get; } = new List<GridColumn>();
        public GridControl GridControl { get; set; }
    }

    public delegate void GridRowValidationEventHandler(object sender, GridRowValidationEventArgs e);
    public delegate void FilterPopupEventHandler(object sender, FilterPopupEventArgs e);

    public partial class TableViewHitInfo
    {
        public GridColumn Column { get; set; }
        public int RowHandle { get; set; }
    }

    public partial class GridCell
    {
        public object Value { get; set; }
        public string Property { get; set; }
    }

    public partial class GridCellData
    {
        public RowData RowData { get; set; }
        public object Value { get; set; }
        public string Property { get; set; }
        public ColumnBase Column { get; set; }
    }

    public partial class RowData
    {
        public object Row { get; set; }
        public RowHandle RowHandle { get; set; }
    }

    public class RowHandle
    {
        public int Value { get; set; }
    }

    public partial class GridMenuInfo
    {
        public GridColumn Column { get; set; }
    }

    public partial class GridSummaryItem
    {
        public bool Visible { get; set; }
    }

    public partial class GridControl
    {
        /// <summary>
        /// Writes and reads nothing here; the DevExpress grid saves and restores its layout through
        /// the stream.
        /// </summary>
        public void SaveLayoutToStream(Stream stream) { }
        public void RestoreLayoutFromStream(Stream stream) { }
    }

    public partial class DataControlPopupMenu
    {
        public void ClosePopup() { }
    }

    public partial class TreeListNode
    {
        public bool IsCheckBoxEnabled { get; set; }
        public object Content { get; set; }
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class TextEditBase
    {
        public bool AllowSpinOnMouseWheel { get; set; }
    }

    public partial class TextEdit
    {
        protected EditStrategyBase EditStrategy { get { return null; } }
        /// <summary>
        /// Both EditStrategy and this method return null here; the DevExpress editor creates and
        /// uses a working edit strategy.
        /// </summary>
        protected virtual EditStrategyBase CreateEditStrategy() { return null; }
        public int SelectionStart { get; set; }
        public int SelectionLength { get; set; }
    }

    public partial class PopupBaseEdit
    {
        public double PopupMaxWidth { get; set; }
        public double PopupMinWidth { get; set; }
        public double PopupMaxHeight { get; set; }
        public event OpenPopupEventHandler PopupOpening;
    }

    public partial class LookUpEditBase
    {
        public Style ItemContainerStyle { get; set; }
        public bool AllowRecreatePopupContent { get; set; }
        /// <summary>
        /// Always -1 here, while DevExpress gives the index of the item whose key matches.
        /// </summary>
        public int GetIndexByKeyValue(object key) { return -1; }
    }

    public class EditStrategyBase
    {
        public EditStrategyBase(BaseEdit editor) { }
    }
}

namespace DevExpress.Xpf.Editors.EditStrategy
{
    public class TextEditStrategy : EditStrategyBase
    {
        public TextEditStrategy(TextEdit editor) : base(editor) { }
        public virtual void UpdateNullTextForeground(bool isVisible) { }
        public virtual bool CanUndo() { return false; }
        public virtual void Cut() { }
        public virtual void Delete() { }
        public virtual void Paste() { }
        public virtual void Undo() { }
        protected virtual bool NeedsEnter { get { return false; } }
        public virtual bool NeedsKey(Key key, ModifierKeys modifiers) { return false; }
    }
}

namespace DevExpress.Xpf.Editors.Settings
{
    public partial class BaseEditSettings
    {
        public string DisplayFormat { get; set; }
        public string NullText { get; set; }
        public EditSettingsHorizontalAlignment HorizontalContentAlignment { get; set; }
    }

    public enum EditSettingsHorizontalAlignment { Center, Left, Right }
}

namespace DevExpress.Xpf.Editors.ExpressionEditor
{
    public class ExpressionEditorControl : Control
    {
        public ExpressionEditorControl() { }
        public ExpressionEditorControl(DevExpress.Data.IDataColumnInfo column) { }
    }

    public abstract partial class ExpressionEditorCreatedEventArgsBase : RoutedEventArgs
    {
        protected ExpressionEditorCreatedEventArgsBase(RoutedEvent id, DevExpress.Data.IDataColumnInfo column, DevExpress.Data.Controls.ExpressionEditor.ExpressionEditorContext context) : base(id) { Column = column; }
        public DevExpress.Data.IDataColumnInfo Column { get; }
        public abstract ExpressionEditorControl ExpressionEditorControl { get; }
    }
}

namespace DevExpress.Xpf.Charts
{
    public partial class Title
    {
        public Dock Dock { get; set; }
    }

    public partial class SeriesPoint
    {
        /// <summary>
        /// Returns null for every property, unlike the real chart point, which returns the
        /// property's current value.
        /// </summary>
        public object GetValue(DependencyProperty property) { return null; }
    }

    public partial class Diagram
    {
        public ObservableCollection<object> Series { get; } = new ObservableCollection<object>();
    }
}

namespace DevExpress.Xpf.Bars
{
    public partial class BarItem
    {
        public object Content { get; set; }
    }

    public interface IBarsNavigationSupport { }

    public interface INavigationOwner
    {
        bool CanEnterMenuMode { get; }
    }
}

namespace DevExpress.Xpf.Docking
{
    public partial class DockController
    {
        /// <summary>
        /// Hides nothing and returns false; the DevExpress dock controller hides the item.
        /// </summary>
        public bool Hide(BaseLayoutItem item) { return false; }
    }

    public partial class LayoutGroup
    {
        public BaseLayoutItem this[string name] { get { return null; } }
    }

    public partial class BaseLayoutItem
    {
        public string CustomizationCaption { get; set; }
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public partial class BackstageTabItem
    {
        public BackstageViewControl Backstage { get; set; }
        public bool IsSelected { get; set; }
    }

    public partial class BackstageViewControl
    {
        public IList<BackstageTabItem> Tabs { get; } = new List<BackstageTabItem>();
        public BackstageTabItem SelectedTab { get; set; }
        /// <summary>
        /// Always -1 here, unlike DevExpress, which gives the tab's position.
        /// </summary>
        public int GetTabIndex(BackstageTabItem tab) { return -1; }
    }
}

namespace DevExpress.Xpf.Printing
{
    public partial class ReportServicePreviewModel : IDocumentPreviewModel
    {
        public bool ProgressVisibility { get; set; }
        public bool IsDocumentMapVisible { get; set; }
        public event EventHandler<FaultEventArgs> CreateDocumentError;
    }
}

namespace DevExpress.Xpf.LayoutControl
{
    public partial class Tile
    {
        public TimeSpan ContentChangeInterval { get; set; }
    }
}

namespace DevExpress.Xpf.Core.Native
{
    public class SelectorBase<TContainer, TItem> : ItemsControl
    {
        public int SelectedIndex { get; set; }
    }
}

namespace DevExpress.Xpf.Core
{
    public partial class DXTabControl
    {
    }
}

namespace DevExpress.XtraReports.UI
{
    public class BandCollection : Collection<Band>
    {
        public void AddRange(Band[] bands) { }
    }

    public partial class XtraReport
    {
        public string Version { get; set; }
        public BandCollection Bands { get; } = new BandCollection();
    }
}

namespace DevExpress.Spreadsheet
{
    public partial interface Worksheet
    {
        void Clear(Range range);
        void ClearContents(Range range);
        void ClearComments(Range range);
        void ClearFormats(Range range);
    }
}

namespace DevExpress.Spreadsheet.Export
{
    public class DataTableExporter
    {
    }

    public static class DataTableExporterExtensions
    {
        /// <summary>
        /// Does nothing; the DevExpress exporter fills its DataTable from the worksheet range.
        /// </summary>
        public static void Export(this DataTableExporter exporter) { }
    }
}

namespace DevExpress.Xpf.Editors.Validation
{
    public interface ISupportDXValidation
    {
        bool HasValidationError { get; }
    }
}

namespace DevExpress.Data
{
    public enum CustomSummaryProcess { Start, Calculate, Finalize }
}

namespace DevExpress.DocumentServices.ServiceModel
{
    public partial interface IClientParameter
    {
        object Value { get; set; }
    }

    public interface IParameterContainer
    {
        IClientParameter this[string path] { get; }
    }
}
