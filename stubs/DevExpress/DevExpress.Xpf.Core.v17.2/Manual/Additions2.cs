// Stand-in: compile-time stand-in for the DevExpress WPF library: more members and types the project's
// code uses. They hold values only.
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace DevExpress.Xpf.Grid
{
    public partial class DataViewBase
    {
        /// <summary>
        /// Does nothing in this stub, whereas DevExpress moves focus to the previous row.
        /// </summary>
        public void MovePrevRow() { }
        public bool HasValidationError { get; set; }
    }

    public class GridColumnData : DependencyObject
    {
        public ColumnBase Column { get; set; }
        public object Value { get; set; }
    }

    public class CellContentPresenter : ContentControl
    {
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class TextEdit
    {
        public string EditText { get; set; }
        public string SelectedText { get; set; }
    }

    public partial class DateEdit
    {
        public bool ShowClearButton { get; set; }
    }
}

namespace DevExpress.Xpf.Editors.Settings
{
    public partial class LookUpEditSettingsBase
    {
        public System.Windows.Controls.ControlTemplate PopupContentTemplate { get; set; }
        public double PopupMinHeight { get; set; }
        public double PopupMinWidth { get; set; }
        public bool IsPopupAutoWidth { get; set; }
        public VerticalAlignment VerticalContentAlignment { get; set; }
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public partial class BackstageViewControl
    {
        protected virtual void OnTabKeyDown() { }
    }
}

namespace DevExpress.Xpf.Bars
{
    public partial class GalleryItem
    {
        public object Caption { get; set; }
    }
}

namespace DevExpress.Xpf.Core
{
    public partial class ThemeChangedRoutedEventArgs
    {
        public ThemeChangedRoutedEventArgs() { }
        public ThemeChangedRoutedEventArgs(string themeName) { ThemeName = themeName; }
        public string ThemeName { get; }
    }

    public partial class DXWindow
    {
        public bool ShowTitle { get; set; }
    }

    public interface IWorkspaceManager
    {
        TransitionEffect TransitionEffect { get; set; }
        void ApplyWorkspace(string name);
    }
}

namespace DevExpress.Xpf.Charts
{
    public enum PredefinedElementKind { }

    public abstract class Base3DModelsProvider<T>
    {
        public IEnumerable<T> Predefined3DModels { get { return new T[0]; } }
        protected virtual IEnumerable<PredefinedElementKind> GetPredefinedKinds() { return new PredefinedElementKind[0]; }
    }

    public partial class Pie3DModel
    {
        public static IEnumerable<PredefinedElementKind> GetPredefinedKinds() { return new PredefinedElementKind[0]; }
    }
}

namespace DevExpress.DocumentServices.ServiceModel
{
    public partial interface IClientParameter
    {
        bool Visible { get; set; }
    }
}

namespace DevExpress.DocumentServices.ServiceModel.Client
{
    public class ReportServiceClient : IReportServiceClient
    {
        public ReportServiceClient(IAsyncReportService channel) { }
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public partial class BackstageTabItem
    {
        protected virtual void OnIsSelectedChanged(bool oldValue) { }
    }

    public partial class BackstageViewControl
    {
        protected virtual void OnSelectedTabChanged(BackstageTabItem oldValue) { }
    }
}

namespace DevExpress.Xpf.Bars
{
    [System.Windows.Markup.ContentProperty("Gallery")]
    public class GalleryControl : Control
    {
        public Gallery Gallery { get; set; }
    }

    public partial class Gallery
    {
        public event GalleryItemEventHandler ItemClick;
        public int ColCount { get; set; }
    }
}

namespace DevExpress.Xpf.Grid
{
    public partial class TableView
    {
        public bool AllowColumnsHighlighting { get; set; }
    }
}

namespace DevExpress.Xpf.Grid
{
    public enum SelectionState { None }

    public enum BestFitArea { All }

    public partial class TableView
    {
        public bool AllowCascadeUpdate { get; set; }
        public bool AllowConditionalFormattingMenu { get; set; }
        public bool AllowConditionalFormattingManager { get; set; }
        public BestFitArea BestFitArea { get; set; }
        public int BestFitMaxRowCount { get; set; }
        public bool IsColumnChooserVisible { get; set; }
        public bool ShowCriteriaInAutoFilterRow { get; set; }
        public Style RowStyle { get; set; }
        /// <summary>
        /// Opens nothing here, whereas DevExpress shows the column chooser window.
        /// </summary>
        public void ShowColumnChooser() { }
        public object GetFocusedRowCellValue(object column) { return null; }
        protected void RaiseValidateRow(GridRowValidationEventArgs e) { }
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class TextEdit
    {
        public ScrollBarVisibility VerticalScrollBarVisibility { get; set; }
    }
}

namespace DevExpress.Xpf.Editors.ExpressionEditor
{
    public partial class ExpressionEditorCreatedEventArgsBase
    {
        public ExpressionEditorMode ExpressionEditorMode { get; set; }
    }
}

namespace DevExpress.Xpf.Editors.ExpressionEditor.Native
{
    public static class ExpressionEditorHelper
    {
        /// <summary>
        /// Shows no dialog and never calls onClosed in this stub, whereas DevExpress opens the
        /// expression editor and calls onClosed when it closes.
        /// </summary>
        public static void ShowExpressionEditor(ExpressionEditorCreatedEventArgsBase args, ExpressionEditorDialogClosedDelegate onClosed, FrameworkElement owner) { }
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public partial class BackstageViewControl
    {
        public event RibbonPropertyChangedEventHandler SelectedTabChanged;
    }
}

namespace DevExpress.Xpf.Charts
{
    public enum HorizontalPosition { Right }

    public enum VerticalPosition { Bottom }

    public enum PrintSizeMode { ProportionalZoom }

    public enum AnimationRotationOrder { YZX }

    public class AnimationRotation
    {
        public double AngleX { get; set; }
        public double AngleY { get; set; }
        public AnimationRotationOrder Order { get; set; }
    }

    public partial class Legend
    {
        public HorizontalPosition HorizontalPosition { get; set; }
        public VerticalPosition VerticalPosition { get; set; }
        public Orientation Orientation { get; set; }
    }

    public partial class SeriesPoint : DependencyObject
    {
    }
}

namespace DevExpress.Xpf.Printing
{
    public enum ZoomFitMode { PageWidth }

    public class ZoomFitModeItem
    {
        public ZoomFitModeItem(ZoomFitMode fitMode) { FitMode = fitMode; }
        public ZoomFitMode FitMode { get; }
    }

    public partial class ReportServicePreviewModel
    {
        public object ZoomMode { get; set; }
    }
}

namespace DevExpress.Xpf.Core
{
    public static class WorkspaceManager
    {
        public static IWorkspaceManager GetWorkspaceManager(DependencyObject target) { return null; }
    }
}

namespace DevExpress.Xpf.Grid
{
    public partial class TableView
    {
        public bool AllowDragDrop { get; set; }
        public bool AllowHorizontalScrollingVirtualization { get; set; }
        public bool EnableRowAnimation { get; set; }
        public bool EnterMoveNextColumn { get; set; }
        public bool ShowSearchPanelFindButton { get; set; }
        public bool ShowValidationAttributeErrors { get; set; }
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class CheckedComboBoxStyleSettings
    {
        protected virtual Style GetItemContainerStyle(LookUpEditBase editor) { return null; }
    }
}

namespace DevExpress.XtraReports.UI
{
    public partial class XtraReport
    {
        protected override void Dispose(bool disposing) { }
    }
}

namespace DevExpress.XtraRichEdit
{
    public class Argument
    {
        public string Value { get; set; }
    }

    public class ArgumentCollection : System.Collections.ObjectModel.Collection<Argument>
    {
    }
}

namespace DevExpress.Xpf.Grid
{
    public partial class GridControlColumnProviderBase
    {
        public bool AllowColumnsHighlighting { get; set; }
    }
}

namespace DevExpress.Data
{
    public class DataController
    {
        /// <summary>
        /// Always returns a new empty list here, whereas DevExpress returns the rows that pass the
        /// current filter, in sort order.
        /// </summary>
        public System.Collections.IList GetAllFilteredAndSortedRows() { return new System.Collections.ArrayList(); }
    }
}

namespace DevExpress.Xpf.Spreadsheet
{
    public class SpreadsheetControlOptions
    {
        public System.Globalization.CultureInfo Culture { get; set; }
    }
}

namespace DevExpress.Xpf.Core.Native
{
    public static partial class LayoutHelper
    {
        /// <summary>
        /// Always null in this stub, whereas DevExpress searches the element tree under root for an
        /// element of that type.
        /// </summary>
        public static FrameworkElement FindElementByType(FrameworkElement root, Type type) { return null; }
    }
}

namespace DevExpress.Xpf.RichEdit
{
    public partial class RichEditControl
    {
        /// <summary>
        /// Always default(T) here, so callers get null for any reference-type service, whereas the
        /// real control returns the service registered for T.
        /// </summary>
        public T GetService<T>() { return default(T); }
    }
}

namespace DevExpress.Xpf.Docking
{
    public partial class LayoutGroup : System.Collections.IEnumerable
    {
        public void Add(BaseLayoutItem item) { Items.Add(item); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return Items.GetEnumerator(); }
    }
}

namespace DevExpress.Spreadsheet
{
    public enum DocumentFormat { Xlsx }
}

namespace DevExpress.Xpf.Grid
{
    public partial class TableView
    {
        public BestFitMode BestFitMode { get; set; }
        public DevExpress.Xpf.Core.ScrollAnimationMode ScrollAnimationMode { get; set; }
        public UseLightweightTemplates UseLightweightTemplates { get; set; }
        public ClipboardMode ClipboardMode { get; set; }
    }
}

namespace DevExpress.Xpf.LayoutControl
{
    public class GroupSeparator : FrameworkElement
    {
    }
}

namespace DevExpress.Xpf.Bars
{
    public partial class BarCollection
    {
        public Bar this[string name] { get { return null; } }
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class PopupBaseEdit
    {
        public double PopupMinHeight { get; set; }
    }
}

namespace DevExpress.Xpf.Bars
{
    public partial class Bar
    {
        public bool ShowDragWidget { get; set; }
    }
}

namespace DevExpress.Xpf.Grid
{
    public partial class DataViewBase
    {
        public System.Collections.IList SelectedRows { get; } = new List<object>();
    }

    public partial class RowEventArgs
    {
        public new DataViewBase Source { get; set; }
    }

    public partial class RowDoubleClickEventArgs
    {
        public new DataViewBase Source { get; set; }
    }

    public partial class FocusedColumnChangedEventArgs
    {
        public new DataViewBase Source { get; set; }
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class PasswordBoxEdit
    {
        public string Password { get; set; }
    }
}

namespace DevExpress.Xpf.Core
{
    public static partial class ThemeManager
    {
        public static readonly RoutedEvent ThemeChangedEvent = null;
        /// <summary>
        /// Both methods ignore their arguments here, so a handler never runs on a theme change,
        /// unlike DevExpress, which attaches it to the element for the theme-changed routed event.
        /// </summary>
        public static void AddThemeChangedHandler(DependencyObject element, ThemeChangedRoutedEventHandler handler) { }
        public static void RemoveThemeChangedHandler(DependencyObject element, ThemeChangedRoutedEventHandler handler) { }
    }
}

namespace DevExpress.Xpf.Bars
{
    public partial class Bar
    {
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public bool IsMainMenu { get; set; }
    }

    public partial class BarSubItem
    {
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }

    public class BarStaticItemLink : BarItemLink
    {
    }
}

namespace DevExpress.Xpf.Docking.Base
{
    public delegate void DockItemActivatedEventHandler(object sender, DockItemActivatedEventArgs e);
}

namespace DevExpress.Xpf.Docking
{
    public partial class DockLayoutManager
    {
        public event DevExpress.Xpf.Docking.Base.DockItemActivatedEventHandler DockItemActivated;
    }
}

namespace DevExpress.Xpf.Core.ReflectionExtensions
{
    public static class TypeWrapperExtensions
    {
        public static T Wrap<T>(this Type type) { return default(T); }
    }
}

namespace DevExpress.Xpf.Core.ReflectionExtensions.Attributes
{
    public class WrapperAttribute : Attribute { }

    public class BindingFlagsAttribute : Attribute
    {
        public BindingFlagsAttribute(System.Reflection.BindingFlags flags) { Flags = flags; }
        public System.Reflection.BindingFlags Flags { get; }
    }

    public class FieldAccessorAttribute : Attribute { }

    public class NameAttribute : Attribute
    {
        public NameAttribute(string name) { Name = name; }
        public string Name { get; }
    }
}

namespace DevExpress.Xpf.Core
{
    public partial class ContentControlBase
    {
        protected ControlControllerBase Controller { get; } = new ControlControllerBase();
    }

    public class ControlControllerBase
    {
        public bool IsMouseLeftButtonDown { get; set; }
        public bool IsMouseEntered { get; set; }
    }
}

namespace DevExpress.Xpf.Docking
{
    public static class DockLayoutManagerExtension
    {
        /// <summary>
        /// Always an empty array here, whereas DevExpress returns the layout items the manager
        /// holds.
        /// </summary>
        public static BaseLayoutItem[] GetItems(this DockLayoutManager manager) { return new BaseLayoutItem[0]; }
    }
}
