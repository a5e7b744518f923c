/*
 * Extends the DevExpress grid TableView with an optional check-box selection column bound to the
 * Metadata field, per-row insert, update and delete marks, user-built unbound expression columns,
 * and exports of the grid to Excel, CSV, a print preview, a spreadsheet tab, PDF or an emailed
 * PDF. The constructor sets view defaults and hooks the grid menu, whose items drive most of these
 * features. The first Loaded event creates the wait indicator and the printable link, so print
 * preview and PDF export depend on Loaded having run. Row marks are stored on the grid's row-state
 * objects through MyControlManager, and the add, delete and cell-edit paths record them when
 * StoreRowState is true. Host code supplies layout loading, layout saving, history and logging
 * through the static delegates.
 */
namespace AppControls
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Data;
    using System.IO;
    using System.Linq;
    using System.Security;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Data;
    using System.Windows.Input;
    using System.Windows.Markup;
    using System.Xml;

    using Microsoft.Win32;
    using SaveFileDialog = Microsoft.Win32.SaveFileDialog;
    using DevExpress.Utils;
    using DevExpress.Xpf.Bars;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Core.Native;
    using DevExpress.Xpf.Docking;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.ExpressionEditor;
    using DevExpress.Xpf.Editors.ExpressionEditor.Native;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.LayoutControl;
    using DevExpress.Xpf.Printing;

    using Model;
    using AppControls;

    /// <summary>
    /// Grid view used as the TableView of a GridControl; it also implements IDisposable, and
    /// Dispose releases its handlers and references unless DisposReq is false.
    /// </summary>
    public class EvraNex : TableView, IDisposable
    {
        /// <summary>
        /// Field name that the selection column binds to two-way; the select-all loops write it,
        /// row-state tracking ignores edits to it and the Excel column list leaves it out.
        /// </summary>
        public const string SelectFieldName = "Metadata";
        /// <summary>
        /// Wait indicator built on the first Loaded; Grid_IsEnabledChanged shows it while the grid
        /// is disabled and collapses it when the grid is enabled again.
        /// </summary>
        private WaitIndicator disableSource;

        /// <summary>
        /// Host hook for loading the default layout; getDefaultStream passes this view, ReportCode
        /// and an empty string, and does nothing while this is null.
        /// </summary>
        public static Action<EvraNex, string, string> GetDefualtStream;

        /// <summary>
        /// Host hook run by the "Save Grid Layout" column-menu item with this view as its argument;
        /// a null hook makes the item do nothing.
        /// </summary>
        public static Action<EvraNex> ShowDialogue;

        /// <summary>
        /// History hook that receives OptHisEntry and an action label ("To Excel", "To CSV" or
        /// "Preview"); exports call it only when both the hook and OptHisEntry are non-null.
        /// </summary>
        public static Action<MenuLevelName, string> ExcelOptHis;

        /// <summary>
        /// Host hook used in two ways: BaseAction.Log with a string array of menu name and action
        /// label, and BaseAction.AttachmentListAdd with this view and the written PDF path.
        /// </summary>
        public static Action<BaseAction, object> ExecuteBaseFunc;

        /// <summary>
        /// Raised from RaisePreviewKeyPressed at the start of OnPreviewKeyDown for each key, before
        /// any of this view's own key handling.
        /// </summary>
        public event EventHandler<PreviewKeyPressedArgs> PreviewKeyPressed;
        #region Properties

        /// <summary>
        /// The current selection column; SelectionBoxVisible removes it and sets it to null before
        /// a new one is built, so at most one is kept here at a time.
        /// </summary>
        private GridColumn selectionBox = null;

        /// <summary>
        /// Column whose expression editor was opened last; expressionEditorControl_Loaded reads it
        /// to choose the header and type shown in the editor.
        /// </summary>
        public ColumnBase _ActiveColumn = null;

        public CheckEdit ColumnSelectionCheckBox = null;

        /// <summary>
        /// Column under the pointer when the column menu last opened; "Delete Unbound Column"
        /// removes exactly this column.
        /// </summary>
        private GridColumn activeExistingCalculatedColumn = null;

        /// <summary>
        /// Counter for summary field names in ObjUnBound_OkClicked; it grows on every OK, so the
        /// third OK with a summary targets "UnboundColumn3".
        /// </summary>
        private int incrementor = 0;

        /// <summary>
        /// Enclosing BaseControl cached by the export paths; its IsLoading flag is raised and
        /// cleared by the exports and by the document and print handlers, so they must all see the
        /// same instance.
        /// </summary>
        private BaseControl activeBaseControl;

        /// <summary>
        /// Backing field for CurrParent, filled on first use.
        /// </summary>
        private BaseControl currParent;

        /// <summary>
        /// Title hint of the enclosing BaseControl, captured for the spreadsheet tab caption.
        /// </summary>
        private string ActiveName;

        /// <summary>
        /// Printable link created on Loaded; print preview and the PDF exports use it, and
        /// PrintCompleted clears the loading flag.
        /// </summary>
        public PrintableControlLink _PrintableControlLink;

        /// <summary>
        /// Replaced on each Excel export; BeforeReportGeneration handlers receive the link as it
        /// was before this export replaces it, which is null on the first export.
        /// </summary>
        private PrintableControlLink excelPrintableControlLink;

        /// <summary>
        /// "Add Row" menu item created once and added to each context menu that allows adding; its
        /// enabled state is recomputed every time a menu opens.
        /// </summary>
        private BarButtonItem unBoundColumnItem;

        /// <summary>
        /// "Delete Row" menu item created once and shared by every row-cell menu; a click runs
        /// Delete_Item_Click.
        /// </summary>
        private BarButtonItem deleteUnBoundColumn;

        /// <summary>
        /// Dispose returns at once when this is false; the constructor sets it to true.
        /// </summary>
        public bool DisposReq;

        public byte[] TempSource;

        /// <summary>
        /// One save dialog reused by every PDF export; the PDF branch of GenerateExcel sets its
        /// extension, filter and file name, and CreateDocumentFinished shows it.
        /// </summary>
        private SaveFileDialog saveFileDialogReport;

        /// <summary>
        /// Backing delegate for the explicit PreviewKeyDownView event accessors.
        /// </summary>
        private PreviewKeyDownEventHandlerView previewKeyDownView;

        /// <summary>
        /// Created on demand by the email PDF export, which stores the attachment path in it;
        /// Dispose sets it to null.
        /// </summary>
        public Model.EmailParameter _EmailParameter { get; set; }
        #endregion

        #region Dependency Properties

        /// <summary>
        /// Each field is registered in the static constructor and backs the CLR property of the
        /// same name.
        /// </summary>
        public static readonly DependencyProperty SetSelectionBoxBehaviourProperty;
        public static readonly DependencyProperty SelectionBoxVisibleProperty;
        public static readonly DependencyProperty CheckBoxEnableProperty;
        public static readonly DependencyProperty SelectionBoxHeaderProperty;
        public static readonly DependencyProperty SelectionCheckBoxProperty;
        public static readonly DependencyProperty NextFocusElementProperty;
        public static readonly DependencyProperty SetRowLimitProperty;
        public static readonly DependencyProperty RowLimitProperty;
        public static readonly DependencyProperty ActivateEnableDisableProperty;
        public static readonly DependencyProperty AllowCommitOnCellValueChangedProperty;
        public static readonly DependencyProperty StoreRowStateProperty;
        public static readonly DependencyProperty ErrorMessageProperty;
        public static readonly DependencyProperty CustomReportHeaderProperty;
        public static readonly DependencyProperty CustomReportFooterProperty;
        public static readonly DependencyProperty ClientIDForReportProperty;
        public static readonly DependencyProperty IsAddEnabledProperty;
        public static readonly DependencyProperty BestFitOnSourceChangeProperty;
        public static readonly DependencyProperty ValidateBeforeAddProperty;
        public static readonly DependencyProperty AllowAddButtonProperty;
        public static readonly DependencyProperty AllowDeleteButtonProperty;

        #endregion

        #region Constructor
        
        /// <summary>
        /// Sets the view's defaults outside the designer; in the designer only the field resets and
        /// the save dialog run, so the menu items stay null there.
        /// </summary>
        public EvraNex()
            : base()
        {
            disableSource = null;
            selectionBox = null;
            _ActiveColumn = null;
            ColumnSelectionCheckBox = null;
            activeExistingCalculatedColumn = null;
            incrementor = 0;
            unBoundColumnItem = null;
            deleteUnBoundColumn = null;
            prevHeaderTemplate = null;
            DisposReq = true;
            excelPrintableControlLink = null;
            // Created even in design mode, so the PDF branch can set its fields without a null
            // check.
            saveFileDialogReport = new SaveFileDialog();
            // Skipped in the designer
            if (DesignerProperties.GetIsInDesignMode(this))
            {
                // design-time code
            }
            else
            {
                // Both styles come from application resources; `as Style` yields null when a key
                // is missing or holds something else.
                PrintColumnHeaderStyle = Application.Current.Resources["PrintColumnHeaderStyle"] as Style;
                PrintCellStyle = Application.Current.Resources["PrintCellStyle"] as Style;

                // The two row items are built once here and reused by every menu, which is why
                // EvraNex_ShowGridMenu only adds them and never creates them.
                unBoundColumnItem = new BarButtonItem { Content = "Add Row", Glyph = MySettings.GetImageSource("Add"), GlyphSize = GlyphSize.Small };
                deleteUnBoundColumn = new BarButtonItem { Content = "Delete Row", Glyph = MySettings.GetImageSource("Delete"), GlyphSize = GlyphSize.Small };
                ShowAutoFilterRow = true;
                ShowTotalSummary = true;
                ShowGroupPanel = false;

                NavigationStyle = GridViewNavigationStyle.Cell;

                AllowFixedColumnMenu = true;
                ShowGroupedColumns = true;
                RowMinHeight = 29;

                // Editing is off by default; AllowEditingColumns can switch it on per column.
                AllowEditing = false;// can also be set from designer.

                AllowBestFit = true;// for best fit on source change.
                AllowCascadeUpdate = true;// for best performance.
                AllowPerPixelScrolling = true;

                AllowConditionalFormattingMenu = true;
                AllowConditionalFormattingManager = true;

                GroupSummaryDisplayMode = GroupSummaryDisplayMode.AlignByColumns;
                // Best fit measures visible rows, capped at 5000, so large sources do not measure
                // every row.
                BestFitMaxRowCount = 5000;
                HeaderPanelMinHeight = 40;
                BestFitMode = BestFitMode.VisibleRows;
                BestFitArea = BestFitArea.All;
                ScrollAnimationMode = ScrollAnimationMode.EaseInOut;

                ShowAutoFilterRow = true;
                ShowCriteriaInAutoFilterRow = true;

                // The lambdas drop the click arguments because AddNewEmptyRow and
                // Delete_Item_Click take none (AddNewEmptyRow uses its default null item).
                unBoundColumnItem.ItemClick += (Src, res) => AddNewEmptyRow();
                deleteUnBoundColumn.ItemClick += (src, res) => Delete_Item_Click();
                ShowGridMenu += EvraNex_ShowGridMenu;
                ShownEditor += EvraNex_ShownEditor;
                // EvraNex_Loaded unsubscribes itself, so the printable link and wait indicator are
                // set up once per instance.
                Loaded += EvraNex_Loaded;

                UseLightweightTemplates = DevExpress.Xpf.Grid.UseLightweightTemplates.All;
                ClipboardMode = ClipboardMode.Formatted;
                // This is a static setting on DataViewBase, so it applies to every grid view in
                // the process, not just this one.
                DataViewBase.DisableOptimizedModeVerification = true;
            }
        }
        #endregion

        /// <summary>
        /// Registers every dependency property with its default: CheckBoxEnable and
        /// ValidateBeforeAdd start true, RowLimit 99, the string properties empty and the other
        /// flags false.
        /// </summary>
        static EvraNex()
        {
            SetSelectionBoxBehaviourProperty = DependencyProperty.Register
                (nameof(SetSelectionBoxBehaviour), typeof(bool), typeof(EvraNex), new PropertyMetadata(false));

            // This callback only casts the sender; the column is added or removed in the CLR
            // setter, so a value set through a binding or SetValue reaches only this callback.
            SelectionBoxVisibleProperty = DependencyProperty.Register
                (nameof(SelectionBoxVisible), typeof(bool), typeof(EvraNex), new PropertyMetadata
                (false, new PropertyChangedCallback((src, d) => { EvraNex.OnSelectionBoxChangedEvent(src, d); })));


            CheckBoxEnableProperty = DependencyProperty.Register
                (nameof(CheckBoxEnable), typeof(bool), typeof(EvraNex), new PropertyMetadata(true));

            SelectionBoxHeaderProperty = DependencyProperty.Register
                (nameof(SelectionBoxHeader), typeof(object), typeof(EvraNex), new PropertyMetadata((PropertyChangedCallback)null));

            // A change of the header check-box value goes to OnCheckBoxChanged, which either
            // raises GridSelectCheckBoxChanged or marks all rows.
            SelectionCheckBoxProperty = DependencyProperty.Register
                (nameof(SelectionCheckBox), typeof(bool), typeof(EvraNex),
                 new PropertyMetadata(false, new PropertyChangedCallback((src, d) => { EvraNex.OnCheckBoxChanged(src, d); })));

            NextFocusElementProperty = DependencyProperty.Register
                (nameof(NextFocusElement), typeof(Control), typeof(EvraNex), null);

            SetRowLimitProperty = DependencyProperty.Register
                (nameof(SetRowLimit), typeof(bool), typeof(EvraNex), new PropertyMetadata(false,
                new PropertyChangedCallback((src, d) =>
                {
                })));

            RowLimitProperty = DependencyProperty.Register
                (nameof(RowLimit), typeof(int), typeof(EvraNex), new PropertyMetadata(99));

            // Loads a fresh copy of the selection column's header template and binds that check
            // box's IsEnabled two-way to CheckBoxEnable on the nearest EvraNex ancestor;
            // selectionBox and its HeaderTemplate must already exist, so SelectionBoxVisible has
            // to be true first.
            ActivateEnableDisableProperty = DependencyProperty.Register
                (nameof(ActivateEnableDisable), typeof(bool), typeof(EvraNex), new PropertyMetadata(false,
                new PropertyChangedCallback((src, d) =>
                {
                    EvraNex MyGridView = (EvraNex)src;
                    DataTemplate myDataTemplate = new DataTemplate();
                    myDataTemplate = MyGridView.selectionBox.HeaderTemplate;
                    CheckEdit myCheckEdit = myDataTemplate.LoadContent() as CheckEdit;
                    myCheckEdit.IsEnabled = false;
                    Binding myBinding = new Binding(nameof(CheckBoxEnable)) { Mode = BindingMode.TwoWay, RelativeSource = new RelativeSource(RelativeSourceMode.FindAncestor) { AncestorType = typeof(EvraNex) } };
                    BindingExpressionBase myBindingExpression = myCheckEdit.SetBinding(UIElement.IsEnabledProperty, myBinding);
                })));

            // Dependency property callbacks fire only when the value changes, so repeated true
            // assignments add the static handler once and false removes it.
            AllowCommitOnCellValueChangedProperty = DependencyProperty.Register
                (nameof(AllowCommitOnCellValueChanged), typeof(bool), typeof(EvraNex),
                 new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
                {
                    EvraNex MyGridView = (EvraNex)src;
                    // Convert.ToBoolean turns a null new value into false, which unsubscribes.
                    if (Convert.ToBoolean(d.NewValue))
                    {
                        MyGridView.CellValueChanging += EvraNex.CommitOnCellValueChanging;
                    }
                    else
                    {
                        MyGridView.CellValueChanging -= EvraNex.CommitOnCellValueChanging;
                    }
                })));

            // Defaults to false, so no row marks are written until a caller or BeginEditExtended
            // enables it.
            StoreRowStateProperty = DependencyProperty.Register
                (nameof(StoreRowState), typeof(bool), typeof(EvraNex), new PropertyMetadata(false));

            ErrorMessageProperty = DependencyProperty.Register
                (nameof(ErrorMessage), typeof(string), typeof(EvraNex), new PropertyMetadata(string.Empty));

            CustomReportHeaderProperty = DependencyProperty.Register
                (nameof(CustomReportHeader), typeof(string), typeof(EvraNex), new PropertyMetadata(string.Empty));

            CustomReportFooterProperty = DependencyProperty.Register
                (nameof(CustomReportFooter), typeof(string), typeof(EvraNex), new PropertyMetadata(string.Empty));

            ClientIDForReportProperty = DependencyProperty.Register
                (nameof(ClientIDForReport), typeof(string), typeof(EvraNex), new PropertyMetadata(string.Empty));

            IsAddEnabledProperty = DependencyProperty.Register
                (nameof(IsAddEnabled), typeof(bool), typeof(EvraNex), new PropertyMetadata(false));
            
            BestFitOnSourceChangeProperty = DependencyProperty.Register
                (nameof(BestFitOnSourceChange), typeof(bool), typeof(EvraNex), new PropertyMetadata(false));
            
            ValidateBeforeAddProperty = DependencyProperty.Register
                (nameof(ValidateBeforeAdd), typeof(bool), typeof(EvraNex), new PropertyMetadata(true));
            
            AllowAddButtonProperty = DependencyProperty.Register
                (nameof(AllowAddButton), typeof(bool), typeof(EvraNex), new PropertyMetadata(false));
            
            AllowDeleteButtonProperty = DependencyProperty.Register
                (nameof(AllowDeleteButton), typeof(bool), typeof(EvraNex), new PropertyMetadata(false));
        }

        /// <summary>
        /// Set by each export menu item before the export runs; CreateDocumentFinished reads it to
        /// decide whether to offer saving the PDF.
        /// </summary>
        public ExportState CurrentExportState { get; set; }

        public delegate void GridRowStateChangedHandler(object sender, GridRowStateChangedArgs e);
        /// <summary>
        /// Raised by AddNewEmptyRow (new item with RowState.I, or null with the error flag after a
        /// failed validation) and by Delete_Item_Click (null with RowState.D); handlers stop an add
        /// with Cancel or a delete with Handled.
        /// </summary>
        public event GridRowStateChangedHandler GridRowStateChanged;

        public delegate void GridReportGenerationHandler(object sender, GridReportGenerationArgs e);
        /// <summary>
        /// Raised by GenerateExcel with the built header text and the Excel link; the
        /// ExcelColumnSettings carried by the args is what the Excel export uses, so handlers can
        /// fill it to pick the columns.
        /// </summary>
        public event GridReportGenerationHandler BeforeReportGeneration;

        public delegate void GridSelectCheckBoxChangedEventHandler(object sender, GridSelectCheckBoxArgs e);
        /// <summary>
        /// Raised only while SetSelectionBoxBehaviour is true, with the new header value and the
        /// Metadata column.
        /// </summary>
        public event GridSelectCheckBoxChangedEventHandler GridSelectCheckBoxChanged;

        /// <summary>
        /// Raised after the user confirms a delete, with the selected item taken before any row is
        /// removed.
        /// </summary>
        public event EventHandler<GridRowDeletedArgs> GridRowDeleted;

        #region Custom Properties

        /// <summary>
        /// Resolves the enclosing BaseControl on first read; when the lookup returns null, each
        /// later read tries again.
        /// </summary>
        private BaseControl CurrParent
        {
            get
            {
                if (currParent == null) CurrParent = this.GetBaseControl();
                return currParent;
            }
            set
            {
                currParent = value;
            }
        }

        public KeyboardNavigationMode TabNavigation { get; set; }

        /// <summary>
        /// Set to "DefaultLayout" by getDefaultStream after the hook runs; Dispose clears it.
        /// </summary>
        public string LoadedLayout { get; set; }


        /// <summary>
        /// History entry passed to ExcelOptHis; when null, exports skip the history call.
        /// </summary>
        public Model.MenuLevelName OptHisEntry { get; set; }
        /// <summary>
        /// Null or empty disables the layout items of the column menu and makes getDefaultStream
        /// show a message; "-1" makes the CSV export quote every value and leave out the report
        /// header.
        /// </summary>
        public string ReportCode { get; set; }

        #endregion

        /// <summary>
        /// Custom accessors store subscribers in previewKeyDownView instead of a compiler-generated
        /// field.
        /// </summary>
        public event PreviewKeyDownEventHandlerView PreviewKeyDownView
        {
            add
            {
                previewKeyDownView += value;
            }
            remove
            {
                previewKeyDownView -= value;
            }
        }

        #region Calculated Column Unbound

        /// <summary>
        /// Closes the context menu before opening the UnboundColumn dialog modally for this grid.
        /// </summary>
        private void UnBoundColumnItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            this.GridMenu.ClosePopup();
            UnboundColumn objUnBound = new UnboundColumn(this.Grid);
            objUnBound.ShowDialog();
        }

        /// <summary>
        /// Takes the column built by the dialog, adds it and opens its expression editor; when the
        /// dialog asked for a summary, a Sum total is added whose field and target column use the
        /// counter, e.g. "UnboundColumn2" shown as "Sum=…".
        /// </summary>
        private void ObjUnBound_OkClicked(object sender, EventArgs e)
        {
            incrementor++;
            UnboundColumn objUnbound = (UnboundColumn)sender;
            GridColumn objCol = objUnbound.unboundColumn;

            this.Columns.Add(objCol);
            ShowUnboundExpressionEditor(objCol);
            // The counter was already advanced, so the number in the names also counts dialogs
            // closed without a summary.
            if (objUnbound.Summary)
            {
                this.ShowTotalSummary = true;
                GridSummaryItem vSummaryItem = new GridSummaryItem();
                vSummaryItem.FieldName = "UnboundColumn" + incrementor.ToString();
                vSummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum;
                vSummaryItem.ShowInColumn = "UnboundColumn" + incrementor.ToString();//it has to be column fieldname and not the column header.
                vSummaryItem.DisplayFormat = "Sum={0}";
                this.Grid.TotalSummary.Add(vSummaryItem);
            }
        }

        /// <summary>
        /// Removes only the column recorded when the menu opened; with no recorded column nothing
        /// happens.
        /// </summary>
        private void DeleteUnBoundColumn_ItemClick(object sender, ItemClickEventArgs e)
        {
            this.GridMenu.ClosePopup();
            if (activeExistingCalculatedColumn != null)
            {
                this.Columns.Remove(activeExistingCalculatedColumn);
            }
        }

        /// <summary>
        /// Builds an empty column that allows expression editing, adds it to the view and opens the
        /// editor for it.
        /// </summary>
        private void AddNewColumn()
        {
            GridColumn vGridColumn;
            vGridColumn = new GridColumn();
            vGridColumn.AllowUnboundExpressionEditor = true;
            this.Columns.Add(vGridColumn);//this is necessary
            ShowUnboundExpressionEditor(vGridColumn);
        }

        /// <summary>
        /// Overridden to also allow new header text
        /// </summary>
        /// <param name="vColumn">column whose expression is edited</param>
        public override void ShowUnboundExpressionEditor(ColumnBase vColumn)
        {
            // The editor is opened in advanced unbound mode; the cast below requires the args to
            // carry a MyExpressionEditorControl, or it throws InvalidCastException.
            var ea = new MyExpressionEditorCreatedEventArgs(DataViewBase.UnboundExpressionEditorCreatedEvent, vColumn, null)
            {
                ExpressionEditorMode = ExpressionEditorMode.AdvancedUnbound
            };
            var editor = (MyExpressionEditorControl)ea.ExpressionEditorControl;
            int newUnboundColumnIndex = this.Columns.Count + 1;
            // A null expression from the dialog leaves the column's current expression unchanged.
            ExpressionEditorDialogClosedDelegate onDialogClosed = delegate(string expression)
            {
                if (expression != null)
                {
                    vColumn.UnboundExpression = expression;
                }
            };
            // Raising the event first lets outside handlers replace the dialog; when one sets
            // Handled, no editor opens and _ActiveColumn stays as it was.
            this.RaiseEventInOriginationView(ea);
            if (ea.Handled)
                return;
            else
            {
                // The Loaded handler and _ActiveColumn must be set before the dialog shows,
                // because expressionEditorControl_Loaded reads _ActiveColumn when the editor
                // appears.
                editor.Loaded += expressionEditorControl_Loaded;
                _ActiveColumn = vColumn;
                if (onDialogClosed != null)
                    ExpressionEditorHelper.ShowExpressionEditor(ea, onDialogClosed, this);
                editor.Loaded += expressionEditorControl_Loaded;
                _ActiveColumn = vColumn;
            }
        }

        /// <summary>
        /// Fills the editor's UnBoundColumn from the active column: a column with no field name
        /// gets a made-up header such as "UnboundExpression 7" when the view has 6 columns, typed
        /// String; any other column keeps its own header and unbound type.
        /// </summary>
        private void expressionEditorControl_Loaded(object sender, RoutedEventArgs e)
        {
            MyExpressionEditorControl currEditor = (MyExpressionEditorControl)sender;
            if (_ActiveColumn != null && string.IsNullOrEmpty(_ActiveColumn.FieldName))
            {
                currEditor.UnBoundColumn = new UnBoundColumn() { Header = "UnboundExpression " + (Columns.Count + 1), ColumnType = DevExpress.Data.UnboundColumnType.String };
            }
            else
            {
                currEditor.UnBoundColumn = new UnBoundColumn() { Header = Convert.ToString(_ActiveColumn.Header), ColumnType = _ActiveColumn.UnboundType };
            }

            // Adds a horizontal DataLayoutControl over the UnBoundColumn to the editor's root
            // Grid, so the header and column type can be edited next to the expression; it is 150
            // high and aligned to the top.
            var root = currEditor.FindControlByType<System.Windows.Controls.Grid>();
            var dataLayoutControl = new DataLayoutControl
            {
                Orientation = Orientation.Horizontal,
                CurrentItem = currEditor.UnBoundColumn,
                Height = 150,
                VerticalAlignment = VerticalAlignment.Top
            };
            var MyDataLayout = root.Children.Add(dataLayoutControl);
            // The expression box is moved to the bottom and made 65 high, and the display box is
            // made 195 high; both lose their masks so any expression text can be typed.
            var MyTextEdit = currEditor.FindControlByType<TextEdit>("edit");
            if (MyTextEdit != null)
            {
                MyTextEdit.Height = 65;
                MyTextEdit.VerticalAlignment = VerticalAlignment.Bottom;
                ResetMask(MyTextEdit);

                MyTextEdit = currEditor.FindControlByType<TextEdit>("toDisplayTextEdit");
                ResetMask(MyTextEdit);
                MyTextEdit.Height = 195;
            }
        }

        /// <summary>
        /// Clearing both the mask and its type makes the editor accept free text.
        /// </summary>
        private void ResetMask(TextEdit myTextEdit)
        {
            myTextEdit.Mask = null;
            myTextEdit.MaskType = MaskType.None;
        }

        #endregion

        /// <summary>
        /// Does nothing without the GetDefualtStream hook; with a blank ReportCode it only shows a
        /// message, and otherwise it calls the hook and then records "DefaultLayout" as the loaded
        /// layout.
        /// </summary>
        public void getDefaultStream()
        {
            if (GetDefualtStream != null)
            {
                if (string.IsNullOrEmpty(ReportCode))
                {
                    ErrorWindow.Result vResult = MessageHelper.Show
                        ("Metadata is not available for current grid view, please generate seed data in database, without that data it will not work.", "Metadata");
                }
                else
                {
                    GetDefualtStream(this, ReportCode, "");
                    LoadedLayout = "DefaultLayout";
                }
            }
        }

        /// <summary>
        /// Forwards the "Save Grid Layout" click to the host's dialog hook when one is set.
        /// </summary>
        private void SaveGridLayout_Item_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (ShowDialogue != null) ShowDialogue(this);
        }

        #region Selection Box

        /// <summary>
        /// When true, the header check box raises GridSelectCheckBoxChanged instead of marking all
        /// rows itself.
        /// </summary>
        public bool SetSelectionBoxBehaviour
        {
            get
            {
                return (bool)GetValue(EvraNex.SetSelectionBoxBehaviourProperty);
            }
            set
            {
                SetValue(EvraNex.SetSelectionBoxBehaviourProperty, value);
            }
        }

        /// <summary>
        /// The setter removes any existing selection column before building a new one, so assigning
        /// true twice leaves one fresh column, and assigning false leaves none.
        /// </summary>
        public bool SelectionBoxVisible
        {
            get
            {
                return (bool)GetValue(EvraNex.SelectionBoxVisibleProperty);
            }
            set
            {
                try
                {
                    SetValue(EvraNex.SelectionBoxVisibleProperty, value);
                    if (selectionBox != null && Columns.Contains(selectionBox))
                    {
                        Columns.Remove(selectionBox);
                        selectionBox = null;
                    }
                    if (value)
                    {
                        SetSelectionBox();
                    }
                }
                catch (Exception)
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Target of the binding set up by ActivateEnableDisable for the header check box's enabled
        /// state.
        /// </summary>
        public bool CheckBoxEnable
        {
            get
            {
                return (bool)GetValue(EvraNex.CheckBoxEnableProperty);
            }
            set
            {
                SetValue(EvraNex.CheckBoxEnableProperty, value);
            }
        }

        public object SelectionBoxHeader
        {
            get
            {
                return GetValue(EvraNex.SelectionBoxHeaderProperty);
            }
            set { SetValue(EvraNex.SelectionBoxHeaderProperty, value); }
        }

        /// <summary>
        /// State of the header check box; each change goes through OnCheckBoxChanged.
        /// </summary>
        public bool SelectionCheckBox
        {
            get
            {
                return (bool)GetValue(EvraNex.SelectionCheckBoxProperty);
            }
            set
            {
                SetValue(EvraNex.SelectionCheckBoxProperty, value);
            }
        }

        private static void OnSelectionBoxChangedEvent(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            try
            {
                EvraNex MyGridView = (EvraNex)src;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// In event mode the host decides what a header click does; in the default mode the new
        /// value is written to every visible row.
        /// </summary>
        private static void OnCheckBoxChanged(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            try
            {
                EvraNex MyGridView = (EvraNex)src;
                if (MyGridView.SetSelectionBoxBehaviour)
                {
                    if (MyGridView.GridSelectCheckBoxChanged != null)
                    {
                        GridSelectCheckBoxArgs args = new GridSelectCheckBoxArgs((bool)e.NewValue, MyGridView.Grid.Columns[SelectFieldName]);
                        MyGridView.GridSelectCheckBoxChanged(MyGridView, args);
                        if (args.Handled)
                        {
                            return;
                        }
                    }
                }
                else
                {
                    if ((bool)e.NewValue) MyGridView.SelectAllRows();
                    else MyGridView.UnSelectAllRows();
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Loading-panel changes are queued with BeginInvoke, so in SelectAllRows both the show and
        /// the hide run after the loop ends, in that order.
        /// </summary>
        private void StoreSelectionBox(bool SelectionCheckBoxStatus)
        {
            void act() => Grid.ShowLoadingPanel = SelectionCheckBoxStatus;
            Dispatcher.BeginInvoke(new Action(act));
        }

        /// <summary>
        /// Writes true into the Metadata cell for row handles 0 through VisibleRowCount - 1.
        /// </summary>
        public void SelectAllRows()
        {
            this.StoreSelectionBox(true);
            for (int i = 0; i < Grid.VisibleRowCount; i++)
            {
                Grid.SetCellValue(i, Grid.Columns[SelectFieldName], true);
            }
            this.StoreSelectionBox(false);
        }

        /// <summary>
        /// Writes false into the Metadata cell for the same handles as SelectAllRows.
        /// </summary>
        public void UnSelectAllRows()
        {
            this.StoreSelectionBox(true);
            for (int i = 0; i < Grid.VisibleRowCount; i++)
            {
                Grid.SetCellValue(i, Grid.Columns[SelectFieldName], false);
            }
            this.StoreSelectionBox(false);
        }

        /// <summary>
        /// Builds a left-fixed, non-filterable, two-state check column bound two-way to Metadata;
        /// when the view has no grid yet, adding it waits for the Loaded event.
        /// </summary>
        private void SetSelectionBox()
        {
            try
            {
                selectionBox = new GridColumn
                {
                    HorizontalHeaderContentAlignment = HorizontalAlignment.Center,
                    AllowColumnFiltering = DefaultBoolean.False,
                    Fixed = FixedStyle.Left
                };
                selectionBox.Style = Application.Current.Resources["SelectionBoxColumnStyle"] as Style;
                selectionBox.Binding = new Binding(SelectFieldName) { Mode = BindingMode.TwoWay };
                selectionBox.EditSettings = new CheckEditSettings() { IsThreeState = false };
                // Posting the editor on each change of the check box commits the tick at once
                // instead of when focus leaves the cell.
                CellValueChanging += MyTableView_CellValueChanging;
                if (Grid != null)
                {
                    Grid.Columns.Add(selectionBox);
                }
                else
                {
                    Loaded += MyTableView_LoadedForSelectionBox;
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Runs once: the column is added only if not already present, then the handler removes
        /// itself.
        /// </summary>
        private void MyTableView_LoadedForSelectionBox(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!Columns.Contains(selectionBox))
                {
                    Grid.Columns.Add(selectionBox);
                }
                Loaded -= MyTableView_LoadedForSelectionBox;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Acts only on the Metadata column, so other cells keep normal edit-commit behaviour.
        /// </summary>
        private void MyTableView_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == SelectFieldName)
            {
                (sender as EvraNex).PostEditor();
            }
        }

        #endregion

        #region Basic View Customisations

        /// <summary>
        /// Clears the marks of all visible rows while tracking is off, installs the indicator
        /// template and the cell-change handler, and only then turns tracking on, so the reset
        /// itself is not recorded.
        /// </summary>
        public void BeginEditExtended()
        {
            StoreRowState = false;
            for (int i = 0; i < Grid.VisibleRowCount; i++)
            {
                DependencyObject tempRow = Grid.GetRowState(i, false);
                MyControlManager.SetRowState(tempRow, null);
            }
            SetIndicatorStyle();
            CellValueChanged += MyTableView_CellValueChanged;
            StoreRowState = true;
        }

        /// <summary>
        /// Stops recording edits; marks already set stay on the rows.
        /// </summary>
        public void CancelEditExtended()
        {
            StoreRowState = false;
            CellValueChanged -= MyTableView_CellValueChanged;
        }

        /// <summary>
        /// Tells the grid to take no action on an invalid row instead of its default reaction.
        /// </summary>
        private void MyTableView_InvalidRowException(object sender, InvalidRowExceptionEventArgs e)
        {
            e.ExceptionMode = ExceptionMode.NoAction;
        }

        /// <summary>
        /// Any edit outside the Metadata column marks the row while StoreRowState is true.
        /// </summary>
        private void MyTableView_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column != null && e.Column.FieldName != SelectFieldName && StoreRowState)
            {
                UpdateRowState(e.RowHandle);
            }
        }

        /// <summary>
        /// Overload to pass existing ListIndex or RowHandle, always pass RowHandle to overloaded method as it is the best possible approach  
        /// </summary>
        public void UpdateRowState()
        {
            // Uses the focused row's handle.
            UpdateRowState(FocusedRowHandle);
        }

        /// <summary>
        /// Rows already marked inserted (I) or updated (U) keep their mark; an unmarked row or one
        /// marked deleted (D) becomes U. Exceptions are shown in a message box and not rethrown.
        /// </summary>
        public void UpdateRowState(int vRowHandle)
        {
            try
            {
                GridControl myGridControl = Grid;
                DependencyObject tempRow = myGridControl.GetRowState(vRowHandle, false);
                DependencyObject dro = tempRow;
                RowState? retVal = MyControlManager.GetRowState(dro);
                if (retVal != RowState.I && retVal != RowState.U)
                {
                    MyControlManager.SetRowState(dro, RowState.U);
                }
            }
            catch (Exception ex)
            {
                var rslt = MessageBox.Show(ex + "");
            }
        }

        /// <summary>
        /// Handlers of GridRowStateChanged can take over the delete by setting Handled; otherwise
        /// the delete runs only while StoreRowState is true and the focused handle is valid.
        /// </summary>
        private void Delete_Item_Click()
        {
            if (GridRowStateChanged != null)
            {
                GridRowStateChangedArgs e = new GridRowStateChangedArgs(null, false, RowState.D);
                GridRowStateChanged(this, e);
                if (e.Handled)
                {
                    return;
                }
            }

            if (StoreRowState)
            {
                object vRow = Grid.SelectedItem;
                int activeRow = FocusedRowHandle;
                if (!Grid.IsValidRowHandle(activeRow)) return;
                DependencyObject tempRow = Grid.GetRowState(activeRow, false);
                RowState? retVal = MyControlManager.GetRowState(tempRow);
                ErrorWindow.Result result;
                BaseControl parent;
                int listIndex;
                // Unmarked or updated rows are not removed: after confirmation they are only
                // marked D, so the source still holds them for the host to process.
                if (retVal == RowState.U && retVal != null || retVal == null)
                {
                    result = MessageHelper.Show("Do You Want To Delete The Current Row?", "Delete Row?", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        MyControlManager.SetRowState(tempRow, RowState.D);
                        parent = this.GetBaseControl();
                        if (parent != null)
                        {
                            parent.ClearGridRowValidation(this, FocusedRowHandle);
                            parent.ValidationControl.ClearAndSetMessage();
                        }
                        if (GridRowDeleted != null) GridRowDeleted(this, new GridRowDeletedArgs(vRow));
                    }
                }
                else if (retVal == RowState.I && retVal != null || retVal == null)
                {
                    result = MessageHelper.Show("Do You Want To Delete The Current Row?", "Delete Row?", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        listIndex = Grid.GetListIndexByRowHandle(FocusedRowHandle);
                        // Validation is cleared before DeleteRow, while FocusedRowHandle still
                        // refers to the row being removed.
                        parent = this.GetBaseControl();
                        if (parent != null)
                        {
                            parent.ClearGridRowValidation(this, FocusedRowHandle);
                            parent.ValidationControl.ClearAndSetMessage();
                        }
                        DeleteRow(FocusedRowHandle);
                        if (GridRowDeleted != null) GridRowDeleted(this, new GridRowDeletedArgs(vRow));
                    }
                }
            }
        }

        /// <summary>
        /// Inserts New Empty Row At GridView, argument contains which object to use if IsNotInterface i.e List Object
        /// </summary>
        /// 
        /// <remarks>
        ///<para>Error Message:The activeRow must have type [ModelNamespace](vNewItem ?? ((System.Collections.IList)Grid.ItemsSource)[0]).GetType())</para>
        ///<para>Exception Message:Collection Was NotI n EditMode</para>
        ///</remarks>
        /// <param name="vNewItem"></param>
        public void AddNewEmptyRow(object vNewItem = null)
        {
            try
            {
                // Commits the editor first so the validation scan sees the latest typed values.
                CommitEditing();//Added in case of FocusedView
                object vErrRow = null;
                // The add path needs an IList source: the scan reads it by index and the new item
                // is added to it.
                IList vList = Grid.ItemsSource as IList;
                if (vList != null)
                {
                    // Validates every list index, whatever ValidateBeforeAdd says; the first row
                    // with an error blocks the add, puts its message on the parent's validation
                    // control and raises GridRowStateChanged with the error flag.
                    for (int i = 0; i < vList.Count; i++)
                    {
                        // Added data error info is to make sure model has error to be displayed, in case win forms users are not actively 
                        //setting errors we should  make the same error message available to both parties who decided to go the validation route
                        vErrRow = GetErrorRowByIndex(i);
                        if (vErrRow != null)
                        {
                            if (CurrParent != null) CurrParent.ValidationControl.SetErrorMessage(vErrRow.ToString());
                            if (GridRowStateChanged != null)
                            {
                                GridRowStateChanged(this, new GridRowStateChangedArgs(null, true, RowState.I));
                            }
                            return;
                        }
                    }
                }
                // All rows passed, so any earlier message is cleared.
                if (CurrParent != null) CurrParent.ValidationControl.ClearAndSetMessage();

                // Without an item, one is created from the list's first generic argument, e.g. an
                // ObservableCollection<Order> yields new Order(), which needs a public
                // parameterless constructor.
                if (vNewItem == null)
                {
                    Type t = vList.GetType();
                    if (t.IsGenericType)
                    {
                        Type[] genericTypeArgs = t.GetGenericArguments();
                        t = genericTypeArgs.First();
                    }
                    vNewItem = Activator.CreateInstance(t);
                }

                GridRowStateChangedArgs args;
                // Handlers can set Cancel to stop the add before the list changes.
                if (GridRowStateChanged != null)
                {
                    args = new GridRowStateChangedArgs(vNewItem, false, RowState.I);
                    GridRowStateChanged(this, args);
                    if (args.Cancel)
                    {
                        return;
                    }
                }

                // IList.Add returns the index at which the item was stored.
                int listIndex = vList.Add(vNewItem);

                Grid.Focus();
                // The new row's list index is converted to its row handle, which can differ from
                // the index when sorting or grouping is active.
                int vActRow = Grid.GetRowHandleByListIndex(listIndex);
                this.FocusedRowHandle = vActRow;
                // Focus goes to the first visible column, or the second when the selection column
                // is shown, since that fixed column comes first.
                Grid.CurrentColumn = SelectionBoxVisible ? VisibleColumns[1] : VisibleColumns[0];
                ShowEditor();
                if (StoreRowState)
                {
                    object vRow = vNewItem;
                    int activeRow = FocusedRowHandle;
                    DependencyObject tempRow = Grid.GetRowState(activeRow, false);
                    MyControlManager.SetRowState(tempRow, RowState.I);
                }
            }
            catch (Exception ex)
            {
                // Any failure in the add is shown to the user instead of thrown.
                var vRslt = MessageHelper.Show("An Issue has Occurred", ex.ToString());
            }
        }

        /// <summary>
        /// Returns null for rows that carry no mark.
        /// </summary>
        public RowState? GetRowState(int vFocusedRowHandle)
        {
            DependencyObject tempRow = Grid.GetRowState(vFocusedRowHandle, false);
            return MyControlManager.GetRowState(tempRow);
        }

        /// <summary>
        /// Collects only marked rows among handles 0 to VisibleRowCount - 1, rows marked D
        /// included; each row must cast to T.
        /// </summary>
        public Dictionary<T, RowState> GetRowStates<T>()
        {
            Dictionary<T, RowState> retVal = new Dictionary<T, RowState>();
            for (int i = 0; i < Grid.VisibleRowCount; i++)
            {
                DependencyObject tempRow = Grid.GetRowState(i, false);
                RowState? state = MyControlManager.GetRowState(tempRow);
                if (state.HasValue) retVal.Add((T)Grid.GetRow(i), state.Value);
            }
            return retVal;
        }

        public Dictionary<T, RowState> GetRowStates<T>(bool vGetAllRows)
        {
            if (!vGetAllRows)
            {
                return GetRowStates<T>();
            }
            else
            {
                Dictionary<T, RowState> retVal = new Dictionary<T, RowState>();
                for (int i = 0; i < Grid.VisibleRowCount; i++)
                {
                    DependencyObject tempRow = Grid.GetRowState(i, false);
                    RowState? state = MyControlManager.GetRowState(tempRow);
                    if (!state.HasValue) retVal.Add((T)Grid.GetRow(i), RowState.U);
                    else retVal.Add((T)Grid.GetRow(i), state.Value);
                }
                return retVal;
            }
        }

        /// <summary>
        /// Returns the visible rows whose mark equals vRowState; unmarked rows never match.
        /// </summary>
        public List<T> GetRowStates<T>(RowState vRowState)
        {
            List<T> retVal = new List<T>();
            for (int i = 0; i < Grid.VisibleRowCount; i++)
            {
                DependencyObject tempRow = Grid.GetRowState(i, false);
                RowState? state = MyControlManager.GetRowState(tempRow);
                if (state == vRowState && state != null) retVal.Add((T)Grid.GetRow(i));
            }
            return retVal;
        }

        /// <summary>
        /// Returns true when GetErrorRowByIndex finds no error at any list index, and also when the
        /// source is not an IList.
        /// </summary>
        private bool AllRowsHaveErrorInfoData()
        {
            IList vList = Grid.ItemsSource as IList;
            if (vList != null)
            {
                for (int i = 0; i < vList.Count; i++)
                {
                    if (GetErrorRowByIndex(i) != null) return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Shift+Right moves focus to this element when it is set.
        /// </summary>
        public Control NextFocusElement
        {
            get { return (Control)GetValue(EvraNex.NextFocusElementProperty); }
            set { SetValue(EvraNex.NextFocusElementProperty, value); }
        }
        #endregion

        #region Export Handling

        /// <summary>
        /// Joins company, non-blank address lines, financial year, client ID and the title; a
        /// custom header replaces the parent's title hint, so company C, one address line A and
        /// custom header H give "C\nA \nH".
        /// </summary>
        private string GenerateReportHeaderTitle()
        {
            StringBuilder reportHeader = new StringBuilder();
            BaseControl ParentBaseControl = this.GetBaseControl();
            string HeaderTitle = string.Empty;
            if (ParentBaseControl != null)
            {
                string _strTitle = ParentBaseControl.Title;
                if (ParentBaseControl.TitleHint.Contains(" | "))
                {
                    // This rewrites the parent's TitleHint itself, so " | " is gone from the
                    // parent's title after the first report.
                    ParentBaseControl.TitleHint = ParentBaseControl.TitleHint.Replace(" | ", "");
                }
                HeaderTitle = !string.IsNullOrWhiteSpace(this.CustomReportHeader) ? this.CustomReportHeader : ParentBaseControl != null ? ParentBaseControl.TitleHint : string.Empty;
            }
            reportHeader.Append(MySettings.CurrCompany);
            if (!string.IsNullOrWhiteSpace(MySettings.CurrCompanyAddress1))
            {
                reportHeader.AppendFormat("\n{0}", MySettings.CurrCompanyAddress1);
            }
            if (!string.IsNullOrWhiteSpace(MySettings.CurrCompanyAddress2))
            {
                reportHeader.AppendFormat("\n{0}", MySettings.CurrCompanyAddress2);
            }
            if (!string.IsNullOrWhiteSpace(MySettings.CurrCompanyAddress3))
            {
                reportHeader.AppendFormat("\n{0}", MySettings.CurrCompanyAddress3);
            }
            if (!string.IsNullOrWhiteSpace(MySettings.CurrFinancialYear))
            {
                reportHeader.AppendFormat(" \nFinancial Year: {0}", MySettings.CurrFinancialYear);
            }
            if (!string.IsNullOrWhiteSpace(this.ClientIDForReport))
            {
                reportHeader.AppendFormat(" \nClient ID: {0}", this.ClientIDForReport);
            }
            if (!string.IsNullOrWhiteSpace(HeaderTitle))
                reportHeader.AppendFormat(" \n{0}", HeaderTitle);
            return reportHeader.ToString();
        }

        private ExcelColumnSettings excelColumnSettings;

        public ExcelColumnSettings ExcelColumnSettings
        {
            get { return excelColumnSettings; }
            set { excelColumnSettings = value; }
        }


        /// <summary>
        /// With vShowSaveDialog true, the user confirms with a Yes/No message first; otherwise the
        /// export starts at once.
        /// </summary>
        public void ExportToExcel(bool vShowSaveDialog = false)
        {
            if (!vShowSaveDialog)
            {
                InitiateExportToGrid();
            }
            else
            {
                var result = MessageHelper.Show("Do you wish to continue exporting to excel? Please understand that the data exported is what you currently view", "Continue Export?", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes) InitiateExportToGrid();
            }
        }

        /// <summary>
        /// Caches the enclosing BaseControl and title and raises its loading flag; the control must
        /// exist, because IsLoading is set on it without a check.
        /// </summary>
        public void InitiateExportToGrid()
        {
            activeBaseControl = this.GetBaseControl();
            ActiveName = activeBaseControl != null ? activeBaseControl.TitleHint : string.Empty;
            activeBaseControl.IsLoading = true;
            GenerateExcel(ExportState.Excel);
        }

        /// <summary>
        /// The file title comes from the parent's TitleHint, else Grid.Tag, else a new GUID; " |
        /// &lt;unset&gt;" is replaced first and then plain " | " is not touched, so "A | B |
        /// &lt;unset&gt;" becomes "A | B ".
        /// </summary>
        public void ExportToExcel(List<ExcelColumnSettings> vExcelColumnSettings)
        {
            BaseControl ParentBaseControl = this.GetBaseControl();
            string vTitle = ParentBaseControl != null ? ParentBaseControl.TitleHint : !string.IsNullOrWhiteSpace(Convert.ToString(Grid.Tag)) ? Convert.ToString(Grid.Tag) : string.Empty;
            if (vTitle.Contains(" | <unset>")) vTitle = vTitle.Replace(" | <unset>", " ");
            else if (vTitle.Contains(" | "))
                vTitle = vTitle.Replace(" | ", " ");

            if (string.IsNullOrWhiteSpace(vTitle)) vTitle = Convert.ToString(Guid.NewGuid());
            // An empty settings list is filled in place with each visible, ungrouped column other
            // than Metadata, in visible order, typed as String with auto width.
            if (vExcelColumnSettings.Count == 0)
            {
                var columns = this.Columns.OrderBy(c => c.VisibleIndex);
                foreach (var c in columns)
                {
                    if (c.Visible && c.FieldName != SelectFieldName && c.GroupIndex == -1)
                    {
                        ExcelColumnSettings vExcelColumnSetting = new ExcelColumnSettings();
                        vExcelColumnSetting.ColumnIndexInGrid = c.VisibleIndex;
                        vExcelColumnSetting.IsAutoWidth = true;
                        // The width is truncated to an int, so 120.7 becomes 120.
                        vExcelColumnSetting.ColumnWidth = (int)c.Width.Value;
                        vExcelColumnSetting.FieldName = c.FieldName;
                        vExcelColumnSetting.IsColumnType = ExcelColumnSettings.ColumnType.String;
                        vExcelColumnSetting.HeaderText = Convert.ToString(c.HeaderCaption);
                        vExcelColumnSettings.Add(vExcelColumnSetting);
                    }
                }
            }
            MyExportHelper.Create(Grid, vExcelColumnSettings, vTitle);
        }

        /// <summary>
        /// Despite its name it serves Excel, Preview, Pdf and EmailPdf; any other state only logs
        /// and raises BeforeReportGeneration.
        /// </summary>
        public void GenerateExcel(ExportState vExportState)
        {
            try
            {
                if (ExcelOptHis != null && OptHisEntry != null)
                {
                    ExcelOptHis(OptHisEntry, "To Excel");
                }

                // An instance cached by an earlier export is reused; the lookup runs only when
                // none is cached.
                if (activeBaseControl == null) activeBaseControl = this.GetBaseControl();
                if (ExecuteBaseFunc != null && activeBaseControl != null)
                {
                    ExecuteBaseFunc(BaseAction.Log, new string[] { activeBaseControl._MenuName, vExportState.ToString() });
                }
                // The header is built once and shared by the event args and the Excel link.
                GridReportGenerationArgs e = null;
                string Header = string.Empty;
                Header = GenerateReportHeaderTitle();
                e = new GridReportGenerationArgs(Header, excelPrintableControlLink);
                if (BeforeReportGeneration != null)
                {
                    BeforeReportGeneration(this, e);
                }
                switch (vExportState)
                {
                    case ExportState.Excel:
                        // Each Excel export gets a new link carrying the page header template and
                        // the header text.
                        this.excelPrintableControlLink = new PrintableControlLink(this)
                        {
                            PageHeaderTemplate = Application.Current.Resources["PageHeaderTemplate"] as DataTemplate,
                            PageHeaderData = Header
                        };
                        // The loading panel and flag are set and cleared around a synchronous
                        // export on the same thread.
                        Grid.ShowLoadingPanel = true;
                        ExportToExcel(e.ExcelColumnSettings);
                        Grid.ShowLoadingPanel = false;
                        if (activeBaseControl != null) activeBaseControl.IsLoading = false;
                        break;
                    // Uses the link created on Loaded, so preview needs the view to have loaded;
                    // the document is built before the modal preview window opens.
                    case ExportState.Preview:
                        this._PrintableControlLink.PageHeaderTemplate = Application.Current.Resources["PageHeaderTemplate"] as DataTemplate;
                        this._PrintableControlLink.PageHeaderData = this.GenerateReportHeaderTitle();
                        DocumentPreviewWindow vPreview = new DocumentPreviewWindow();
                        LinkPreviewModel vModel = new LinkPreviewModel(this._PrintableControlLink);
                        this._PrintableControlLink.PageFooterTemplate = Application.Current.Resources["PageFooterTemplate"] as DataTemplate;
                        vPreview.Content = new DocumentPreview() { Model = vModel };
                        // The document is created before the preview dialog opens.
                        this._PrintableControlLink.CreateDocument(true);
                        bool? rsltShowDialog = vPreview.ShowDialog();
                        break;

                    case ExportState.Pdf:
                    case ExportState.EmailPdf:
                        // PDF headers come from the runtime template with the custom header and
                        // company name, with 5-unit side margins and the footer resource.
                        this._PrintableControlLink.PageHeaderTemplate = PageHeaderTemplate(this.CustomReportHeader, MySettings.CurrCompany);
                        vPreview = new DocumentPreviewWindow();
                        vModel = new LinkPreviewModel(this._PrintableControlLink);
                        this._PrintableControlLink.Margins.Left = 5;
                        this._PrintableControlLink.Margins.Right = 5;
                        this._PrintableControlLink.PageFooterTemplate = Application.Current.Resources["PageFooterTemplate"] as DataTemplate;

                        // Both handlers remove themselves when they fire, so each PDF export
                        // subscribes them once more for its own document.
                        this._PrintableControlLink.CreateDocumentStarted += _PrintableControlLink_CreateDocumentStarted;
                        this._PrintableControlLink.CreateDocumentFinished += _PrintableControlLink_CreateDocumentFinished;
                        this._PrintableControlLink.CreateDocument(true);

                        // For Pdf the dialog is only prepared here; the save itself happens in
                        // CreateDocumentFinished, which checks that CurrentExportState is Pdf, so
                        // callers must set that state before calling.
                        if (vExportState == ExportState.Pdf)
                        {
                            saveFileDialogReport.DefaultExt = ".pdf";
                            saveFileDialogReport.Filter = "PDF Files|*.pdf";
                            // GetBaseControl must find a parent here, since its Title is read
                            // without a check.
                            saveFileDialogReport.FileName = this.GetBaseControl().Title.Replace(" | <unset>", " ").Replace(" | ", " ");
                        }
                        else
                        {
                            // The attachment goes to an Attachments folder under the application
                            // base directory, created if missing; a title "Invoices | <unset>"
                            // gives "Invoices .pdf", and without a cached control a GUID names the
                            // file.
                            DirectoryInfo _DirInfo = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + "Attachments\\");
                            string _AttachmentFileName = _DirInfo.FullName + (activeBaseControl != null ? activeBaseControl.Title.Replace(" | <unset>", " ").Replace(" | ", " ") : Convert.ToString(Guid.NewGuid())) + ".pdf";
                            if (_EmailParameter == null) _EmailParameter = new EmailParameter();
                            _EmailParameter.AttachmentPath = _AttachmentFileName;
                            if (!_DirInfo.Exists) _DirInfo.Create();
                            this._PrintableControlLink.ExportToPdf(_AttachmentFileName);
                            object[] args = new object[] { this, _AttachmentFileName };
                            // The host receives this view and the written path so it can add the
                            // file to its attachment list.
                            if (ExecuteBaseFunc != null) ExecuteBaseFunc(BaseAction.AttachmentListAdd, args);
                        }
                        break;
                }
            }
            catch (Exception exc)
            {
                if (activeBaseControl != null) activeBaseControl.IsLoading = false;
                Grid.ShowLoadingPanel = false;
                throw exc;
            }
            finally
            {

            }
        }

        /// <summary>
        /// Fires once per subscription and raises the parent's loading flag while the document
        /// builds.
        /// </summary>
        private void _PrintableControlLink_CreateDocumentStarted(object sender, EventArgs e)
        {
            this._PrintableControlLink.CreateDocumentStarted -= _PrintableControlLink_CreateDocumentStarted;
            if (activeBaseControl != null) activeBaseControl.IsLoading = true;
        }

        /// <summary>
        /// Fires once; for Pdf it shows a message, then the save dialog, and writes the PDF only
        /// when the dialog returns true; the loading flag is cleared for every state.
        /// </summary>
        private void _PrintableControlLink_CreateDocumentFinished(object sender, EventArgs e)
        {
            this._PrintableControlLink.CreateDocumentFinished -= _PrintableControlLink_CreateDocumentFinished;
            if (CurrentExportState == ExportState.Pdf)
            {
                ErrorWindow.Result vRslt = MessageHelper.Show("Do you wish to view the pdf export?");
                if (saveFileDialogReport.ShowDialog() == true)
                    this._PrintableControlLink.ExportToPdf(saveFileDialogReport.FileName);
            }
            if (activeBaseControl != null) activeBaseControl.IsLoading = false;
        }
        
        /// <summary>
        /// Builds the PDF page header at runtime: page number, today's date, company, each "|" part
        /// of the heading on its own line, then a site line. Text values are XML-escaped before
        /// the XAML is loaded.
        /// </summary>
        public static DataTemplate PageHeaderTemplate(string vReportHeading, string vTelnoFen)
        {
            string vReportHeader = string.Empty;
            // The template is assembled as XAML text and parsed at the end; page number and total
            // page count sit in two separate TextBlocks stacked in the panel.
            string XAML = "<DataTemplate xmlns='http://schemas.microsoft.com/winfx/2006/xaml/presentation'>" + System.Environment.NewLine +
                    "    <StackPanel>" + System.Environment.NewLine +
                    "    <TextBlock Text='{Binding Path=(Page.PageNumber), StringFormat=Page {0} of  }'/>" + System.Environment.NewLine +
                    "    <TextBlock Text='{Binding Path=(Page.TotalPageCount)}'/>" + System.Environment.NewLine;
            // The date uses the current culture's month names in the dd/MMM/yyyy pattern.
            XAML += string.Format($"        <TextBlock FontSize='14' Foreground='Black' Text='{DateTime.Now.ToString("dd/MMM/yyyy")}'/>");
            if (!string.IsNullOrWhiteSpace(vTelnoFen))
                XAML += string.Format($"        <TextBlock FontSize='14' Foreground='Black' Text='{SecurityElement.Escape(vTelnoFen)}'/>");
            if (!string.IsNullOrWhiteSpace(vReportHeading))
            {
                // Each segment between bars becomes its own line, so "Sales|North" gives two lines
                // and "A||B" gives three with an empty middle one.
                if (vReportHeading.Contains("|"))
                {
                    for (int i = 0; i < vReportHeading.Split('|').Length; i++)
                    {
                        vReportHeader = SecurityElement.Escape(Convert.ToString(vReportHeading.Split('|').GetValue(i)));
                        XAML += string.Format($"        <TextBlock FontSize='14' Foreground='Black' Text='{vReportHeader}'/>");
                    }
                }
                else
                {
                    vReportHeader = SecurityElement.Escape(Convert.ToString(vReportHeading));
                    XAML += string.Format($"        <TextBlock FontSize='14' Foreground='Black' Text='{vReportHeader}'/>");
                }
            }
            XAML += string.Format($"        <TextBlock FontSize='14' Foreground='Black' Text='www.company.example'/>") + "    </StackPanel>" +
                    "</DataTemplate>";

            // XamlReader parses the text into a DataTemplate and throws if the built XAML is not
            // well formed.
            StringReader stringReader = new StringReader(XAML);
            XmlReader xmlReader = XmlReader.Create(stringReader);
            return (DataTemplate)XamlReader.Load(xmlReader);
        }

        #endregion

        /// <summary>
        /// added to view IsSetLimit set from Designer read only.
        /// </summary>
        public bool SetRowLimit
        {
            get
            {
                return (bool)GetValue(EvraNex.SetRowLimitProperty);
            }
            set
            {
                SetValue(EvraNex.SetRowLimitProperty, value);
            }
        }
        /// <summary>
        /// added to view RowLimit set from Designer read only.
        /// </summary>
        public int RowLimit
        {
            get
            {
                return (int)GetValue(EvraNex.RowLimitProperty);
            }
            set
            {
                SetValue(EvraNex.RowLimitProperty, value);
            }
        }
        /// <summary>
        /// added to view ActivateEnableDisable set from Designer read only. 
        /// </summary>
        public bool ActivateEnableDisable
        {
            get
            {
                return (bool)GetValue(EvraNex.ActivateEnableDisableProperty);
            }
            set
            {
                SetValue(EvraNex.ActivateEnableDisableProperty, value);
            }
        }

        /// <summary>
        /// Set True if we want change to be commited as soon as effected.
        /// </summary>
        public bool AllowCommitOnCellValueChanged
        {
            get
            {
                return (bool)GetValue(EvraNex.AllowCommitOnCellValueChangedProperty);
            }
            set
            {
                SetValue(EvraNex.AllowCommitOnCellValueChangedProperty, value);
            }
        }

        /// <summary>
        /// Let Grid store state internally, this property should be used or modified before setting ItemsSource
        /// </summary>
        public bool StoreRowState
        {
            get
            {
                // Read by the cell-change handler, AddNewEmptyRow and Delete_Item_Click;
                // BeginEditExtended and CancelEditExtended switch it.
                return (bool)GetValue(EvraNex.StoreRowStateProperty);
            }
            set
            {
                SetValue(EvraNex.StoreRowStateProperty, value);
            }
        }

        /// <summary>
        /// Added to Avail ErrorMessage from Designer read only.
        /// </summary>
        public string ErrorMessage
        {
            get
            {
                return (string)GetValue(EvraNex.ErrorMessageProperty);
            }
            set
            {
                SetValue(EvraNex.ErrorMessageProperty, value);
            }
        }
        /// <summary>
        /// Set CustomReportHeader From Designer Read Only, If set the default heading on the Report will not show.
        /// </summary>
        public string CustomReportHeader
        {
            get
            {
                return (string)GetValue(EvraNex.CustomReportHeaderProperty);
            }
            set
            {
                SetValue(EvraNex.CustomReportHeaderProperty, value);
            }
        }

        public string CustomReportFooter
        {
            get
            {
                return (string)GetValue(EvraNex.CustomReportFooterProperty);
            }
            set
            {
                SetValue(EvraNex.CustomReportFooterProperty, value);
            }
        }

        /// <summary>
        /// A non-blank value adds a "Client ID:" line to the report header.
        /// </summary>
        public string ClientIDForReport
        {
            get
            {
                return (string)GetValue(EvraNex.ClientIDForReportProperty);
            }
            set
            {
                SetValue(EvraNex.ClientIDForReportProperty, value);
            }
        }

        public bool IsAddEnabled
        {
            get
            {
                return (bool)GetValue(EvraNex.IsAddEnabledProperty);
            }
            set
            {
                SetValue(EvraNex.IsAddEnabledProperty, value);
            }
        }

        public bool BestFitOnSourceChange
        {
            get
            {
                return (bool)GetValue(EvraNex.BestFitOnSourceChangeProperty);
            }
            set
            {
                SetValue(EvraNex.BestFitOnSourceChangeProperty, value);
            }
        }

        /// <summary>
        /// When true, the menus disable "Add Row" while any row reports an error; AddNewEmptyRow
        /// itself validates in both cases.
        /// </summary>
        public bool ValidateBeforeAdd
        {
            get
            {
                return (bool)GetValue(EvraNex.ValidateBeforeAddProperty);
            }
            set
            {
                SetValue(EvraNex.ValidateBeforeAddProperty, value);
            }
        }

        /// <summary>
        /// Shows "Add Row" in both context menus and lets Tab on the last cell of the last row add
        /// a row.
        /// </summary>
        public bool AllowAddButton
        {
            get
            {
                return (bool)GetValue(EvraNex.AllowAddButtonProperty);
            }
            set
            {
                SetValue(EvraNex.AllowAddButtonProperty, value);
            }
        }
        
        /// <summary>
        /// Copies a boolean change onto the "Add Row" item when it exists; it is null in design
        /// mode.
        /// </summary>
        protected static void EnabledChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            if (((EvraNex)o).unBoundColumnItem != null)
            {
                ((EvraNex)o).unBoundColumnItem.IsEnabled = (bool)e.NewValue;
            }
        }

        /// <summary>
        /// Shows "Delete Row" in row-cell menus when rows exist, and makes the Delete key run the
        /// delete.
        /// </summary>
        public bool AllowDeleteButton
        {
            get
            {
                return (bool)GetValue(EvraNex.AllowDeleteButtonProperty);
            }
            set
            {
                SetValue(EvraNex.AllowDeleteButtonProperty, value);
            }
        }

        /// <summary>
        /// Scans visible columns from the right and returns the first focusable one; with four
        /// columns where the last two refuse focus it returns VisibleColumns[1]. It needs at least
        /// one visible column, and returns null when none can take focus.
        /// </summary>
        private GridColumn GetLastActiveVisibleColumn()
        {
            int i = 1;
            GridColumn currColumn;
            while (true)
            {
                currColumn = VisibleColumns[VisibleColumns.Count - i];
                if (currColumn.AllowFocus)
                {
                    break;
                }
                else
                {
                    i++;
                    if (i > VisibleColumns.Count)
                    {
                        return null;
                    }
                }
            }
            return currColumn;
        }

        /// <summary>
        /// Exports only when the grid has a source and at least one visible row; otherwise it tells
        /// the user there is nothing to export.
        /// </summary>
        public void GenerateCSVFile()
        {
            if (Grid.ItemsSource != null && Grid.VisibleRowCount > 0)
            {
                if (ExcelOptHis != null && OptHisEntry != null)
                {
                    ExcelOptHis(OptHisEntry, "To CSV");
                }
                // The parent is looked up again here, and the log call reads its menu name, so a
                // host with the log hook needs a parent control.
                activeBaseControl = this.GetBaseControl();
                if (ExecuteBaseFunc != null)
                {
                    var args = new string[] { activeBaseControl._MenuName, "To CSV" };
                    ExecuteBaseFunc(BaseAction.Log, args);

                }
                string vTitle = activeBaseControl != null ? activeBaseControl.TitleHint : !string.IsNullOrWhiteSpace(Convert.ToString(Grid.Tag)) ? Convert.ToString(Grid.Tag) : string.Empty;
                if (vTitle.Contains(" | <unset>")) vTitle = vTitle.Replace(" | <unset>", " ");
                else if (vTitle.Contains(" | "))
                    vTitle = vTitle.Replace(" | ", " ");

                // By default values are written bare with commas; ReportCode "-1" wraps every
                // value in double quotes and skips the header block.
                string valueQuote = "";
                string valueSeparator = ",";
                if (ReportCode == "-1")
                {
                    valueQuote = "\"";
                    valueSeparator = ",";
                }

                SaveFileDialog saveFileDialogCSV = new SaveFileDialog { FileName = vTitle };
                saveFileDialogCSV.Filter = "CSV Workbook|*.csv";
                // A cancelled dialog ends the export without writing anything.
                if (saveFileDialogCSV.ShowDialog() == true)
                {
                    Grid.ShowLoadingPanel = true;
                    if (activeBaseControl != null) activeBaseControl.IsLoading = true;
                    saveFileDialogCSV.DefaultExt = ".csv";
                    Stream fileStream = saveFileDialogCSV.OpenFile();
                    StringBuilder csvData = new StringBuilder();
                    if (ReportCode != "-1")
                    {
                        csvData.Append(GenerateReportHeaderTitle());
                        csvData.AppendLine();
                    }
                    // For a DataTable source the header uses the table's column names at the same
                    // index as the grid columns, so both collections must be in the same order.
                    if (Grid.ItemsSource.GetType().FullName == "System.Data.DataTable")
                    {
                        for (int i = 0; i < Grid.Columns.Count; i++)
                        {

                            if (Grid.Columns[i].Visible)
                            {
                                csvData.Append(i + 1 < Grid.Columns.Count ? valueQuote + ((DataTable)Grid.ItemsSource).Columns[i].ColumnName + valueQuote + valueSeparator : valueQuote + ((DataTable)Grid.ItemsSource).Columns[i].ColumnName + valueQuote);
                            }
                        }
                    }
                    else
                    {
                        for (int i = 0; i < Grid.Columns.Count; i++)
                        {
                            if (Grid.Columns[i].Visible) csvData.Append(i + 1 < Grid.Columns.Count ? valueQuote + Grid.Columns[i].Header + valueQuote + valueSeparator : valueQuote + Grid.Columns[i].Header + valueQuote);
                        }
                    }
                    csvData.AppendLine();
                    // Rows are read by handles 0 to VisibleRowCount - 1; DateTime cells use
                    // dd/MMM/yyyy, others Convert.ToString, which turns null into an empty string.
                    for (int row = 0; row < Grid.VisibleRowCount; row++)
                    {
                        for (int col = 0; col < Grid.Columns.Count; col++)
                        {
                            if (Grid.Columns[col].Visible)
                            {
                                string currCellValue = string.Empty;
                                if (Grid.GetCellValue(row, Grid.Columns[col]) != null && Grid.GetCellValue(row, Grid.Columns[col]).GetType() == typeof(DateTime))
                                {
                                    DateTime vDateValue = Convert.ToDateTime(Grid.GetCellValue(row, Grid.Columns[col]));
                                    currCellValue = vDateValue.ToString("dd/MMM/yyyy");
                                    currCellValue = currCellValue.Replace("12:00:00:000AM", "");//Preventing Time from being Generated
                                }
                                else currCellValue = Convert.ToString(Grid.GetCellValue(row, Grid.Columns[col]));
                                csvData.Append(col + 1 < Grid.Columns.Count ? valueQuote + currCellValue + valueQuote + valueSeparator : valueQuote + currCellValue + valueQuote);
                            }
                        }
                        csvData.AppendLine();
                    }
                    UTF8Encoding encoding = new UTF8Encoding(true);
                    byte[] buffer = encoding.GetBytes(csvData.ToString());
                    fileStream.Write(buffer, 0, buffer.Length);
                    fileStream.Close();
                    fileStream.Dispose();
                    Grid.ShowLoadingPanel = false;
                    // The done message appears only when a parent control was found.
                    if (activeBaseControl != null)
                    {
                        activeBaseControl.IsLoading = false;
                        MessageHelper.Show("Data Exported!");
                    }
                }
            }
            else
            {
                ErrorWindow.Result Res = MessageHelper.Show("There is no data to be exported in the current view");
            }
        }

        private void SetIndicatorStyle()
        {
            try
            {
                // Installs the application's RowIndicatorTemplate resource; a missing key yields
                // null.
                RowIndicatorContentTemplate = Application.Current.Resources["RowIndicatorTemplate"] as DataTemplate;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// The list's items are copied into a new ObservableCollection, so the grid sees later adds
        /// and removes made on that collection, not on the original list.
        /// </summary>
        public void SetObservableCollection<T>(List<T> vSource)
        {
            try
            {
                var vObservableData = new ObservableCollection<T>(vSource);
                Grid.ItemsSource = vObservableData;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// A direct cast, so it throws when the source is not an ObservableCollection of exactly T.
        /// </summary>
        public ObservableCollection<T> GetObservableCollection<T>()
        {
            try
            {
                return (ObservableCollection<T>)Grid.ItemsSource;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// Holds the header customization template saved by AllowHideColumns while the alternative
        /// template is shown.
        /// </summary>
        DataTemplate prevHeaderTemplate;
        /// <summary>
        /// Toggles between the saved header template and the resource one; since the constructor
        /// turns AllowFixedColumnMenu on, the first call sets the template to null and turns the
        /// menu off.
        /// </summary>
        private void AllowHideColumns()
        {
            if (this.AllowFixedColumnMenu)
            {
                this.AllowFixedColumnMenu = false;
                this.ColumnHeaderCustomizationAreaTemplate = prevHeaderTemplate;

                prevHeaderTemplate = null;
            }
            else
            {
                this.AllowFixedColumnMenu = true;

                prevHeaderTemplate = ColumnHeaderCustomizationAreaTemplate;
                this.ColumnHeaderCustomizationAreaTemplate = Application.Current.Resources["ColumnHeaderCustomizationTemplate"] as DataTemplate;
            }
        }

        #region Validation

        private void GridDataInfoError() { }

        /// <summary>
        /// Rows marked D are skipped; otherwise ValidateRow is raised, an invalid result returns
        /// its ErrorContent, and a valid row returns its IDataErrorInfo.Error when that is not
        /// blank. Null means no error.
        /// </summary>
        public object GetErrorRowByIndex(int vIndex)
        {
            DependencyObject tempRow = Grid.GetRowState(vIndex, false);
            RowState? retVal = MyControlManager.GetRowState(tempRow);
            if (retVal == RowState.D && retVal != null)
            {
                return null;
            }
            GridRowValidationEventArgs ex =
                new GridRowValidationEventArgs(Grid, Grid.GetRowByListIndex(vIndex),
                 Grid.GetRowHandleByListIndex(vIndex), this);
            RaiseValidateRow(ex);
            if (ex.IsValid)
            {
                IDataErrorInfo Err = Grid.GetRowByListIndex(vIndex) as IDataErrorInfo;
                if (Err != null)
                {
                    string Error = Err.Error;
                    if (!string.IsNullOrWhiteSpace(Error))
                    {
                        return Error;
                    }
                    else return null;
                }
                else return null;
            }
            else return ex.ErrorContent;
        }
        #endregion

        #region Events For CustomizationMenu

        /// <summary>
        /// Toggles the column chooser.
        /// </summary>
        private void HideShowColumns()
        {
            if (IsColumnChooserVisible)
            {
                HideColumnChooser();
            }
            else
            {
                ShowColumnChooser();
            }
        }
        /// <summary>
        /// Works with name of the field, and not the Header Text, some properties may need validateEditor()
        /// </summary>
        /// <param name="vFieldName">Name of the Field</param>
        public void ShowEditor(string vFieldName)
        {
            Grid.CurrentColumn = Columns[vFieldName];
            ShowEditor();
        }

        /// <summary>
        /// Works with name of the field, and not the Header Text, some properties may need validateEditor()
        /// </summary>
        /// <param name="vFieldName">Name of the Field</param>
        public void ValidateEditor(string vFieldName)
        {
            ShowEditor(vFieldName);
            base.ValidateEditor();
            bool rslt = CommitEditing();
        }

        /// <summary>
        /// Allow Editing works with GridColumn objects and not the name of fields
        /// </summary>
        /// <param name="vBool">If you want Editing or not</param>
        /// <param name="vGridColumns">Pass one or more objects of gridColumns by referencing field names</param>
        public void AllowEditingColumns(bool vBool, params GridColumn[] vGridColumns)
        {
            // Each passed column gets an explicit True or False, which overrides the view-level
            // AllowEditing for that column.
            foreach (GridColumn vCol in vGridColumns)
            {
                if (vBool) vCol.AllowEditing = DefaultBoolean.True;
                else vCol.AllowEditing = DefaultBoolean.False;
            }
        }

        /// <summary>
        /// Essential Total sum panel
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ShowTotalPanel_Item_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Closes the menu and flips the total summary panel of the grid's view.
            GridMenu.ClosePopup();
            if (Grid.View.ShowTotalSummary)
            {
                Grid.View.ShowTotalSummary = false;
            }
            else
            {
                Grid.View.ShowTotalSummary = true;
            }
        }
        /// <summary>
        /// Rebuilds the column menu on every opening: the default items are removed and fresh
        /// export and layout items are added; row-cell menus get only the shared add and delete
        /// items.
        /// </summary>
        private void EvraNex_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            try
            {
                if (e.MenuType == GridMenuType.Column)
                {
                    BarButtonItem menuVEW = new BarButtonItem { Content = "Data Viewer", Glyph = MySettings.GetImageSource("DataViewer"), GlyphSize = GlyphSize.Small };
                    // Each export item records its state before running, which the PDF save path
                    // reads back.
                    menuVEW.ItemClick += delegate
                    {
                        CurrentExportState = ExportState.SpreedSheet;
                        grid_file_menu_Click(ExportState.SpreedSheet);
                    };
                    BarButtonItem menuXls = new BarButtonItem { Content = "To Excel", Glyph = MySettings.GetImageSource("Excel"), GlyphSize = GlyphSize.Small };
                    menuXls.ItemClick += delegate
                    {
                        CurrentExportState = ExportState.Excel;
                        GenerateExcel(ExportState.Excel);
                    };
                    BarButtonItem menuCSV = new BarButtonItem { Content = "To CSV", Glyph = MySettings.GetImageSource("CSV"), GlyphSize = GlyphSize.Small };
                    menuCSV.ItemClick += delegate
                    {
                        CurrentExportState = ExportState.CSV;
                        GenerateCSVFile();
                    };
                    BarButtonItem menuPDF = new BarButtonItem { Content = "To PDF", Glyph = MySettings.GetImageSource("PDF"), GlyphSize = GlyphSize.Small };
                    menuPDF.ItemClick += delegate
                    {
                        CurrentExportState = ExportState.Pdf;
                        GenerateExcel(ExportState.Pdf);
                    };
                    BarButtonItem menuEmailPDF = new BarButtonItem { Content = "Email PDF", Glyph = MySettings.GetImageSource("EmailPDF"), GlyphSize = GlyphSize.Small };
                    menuEmailPDF.ItemClick += delegate
                    {
                        CurrentExportState = ExportState.EmailPdf;
                        GenerateExcel(ExportState.EmailPdf);
                    };
                    BarButtonItem menuUnBoundColumn = new BarButtonItem { Content = "Unbound Column" };
                    BarButtonItem menuDeleteUnBoundColumn = new BarButtonItem { Content = "Delete Unbound Column", IsEnabled = false };
                    BarButtonItem saveGridLayoutItem = new BarButtonItem() { Content = "Save Grid Layout" };
                    BarButtonItem showTotalPanelItem = new BarButtonItem() { Content = "Show Total Panel" };

                    e.Customizations.Clear();
                    e.Customizations.Add(menuUnBoundColumn);
                    e.Customizations.Add(menuDeleteUnBoundColumn);
                    e.Customizations.Add(saveGridLayoutItem);
                    e.Customizations.Add(showTotalPanelItem);
                    e.Customizations.Add(menuXls);
                    e.Customizations.Add(menuCSV);
                    e.Customizations.Add(menuVEW);
                    e.Customizations.Add(menuPDF);
                    e.Customizations.Add(menuEmailPDF);

                    // The column under the pointer is kept so the delete item knows what to
                    // remove; the delete item works only for unbound columns.
                    this.activeExistingCalculatedColumn = (GridColumn)e.MenuInfo.Column;
                    if (this.activeExistingCalculatedColumn.UnboundType != DevExpress.Data.UnboundColumnType.Bound)
                    {
                        menuDeleteUnBoundColumn.ItemClick += new ItemClickEventHandler(DeleteUnBoundColumn_ItemClick);
                        menuDeleteUnBoundColumn.IsEnabled = true;
                    }
                    // Without a ReportCode the layout items are disabled, the delete item included
                    // even for an unbound column.
                    if (this.ReportCode == null || this.ReportCode == "")
                    {
                        menuUnBoundColumn.IsEnabled = false;
                        menuDeleteUnBoundColumn.IsEnabled = false;
                        saveGridLayoutItem.IsEnabled = false;
                        showTotalPanelItem.IsEnabled = false;
                    }
                    menuUnBoundColumn.ItemClick += new ItemClickEventHandler(this.UnBoundColumnItem_ItemClick);
                    saveGridLayoutItem.ItemClick += new ItemClickEventHandler(this.SaveGridLayout_Item_ItemClick);
                    showTotalPanelItem.ItemClick += new ItemClickEventHandler(this.ShowTotalPanel_Item_ItemClick);

                    if (AllowAddButton)
                    {
                        e.Customizations.Add(this.unBoundColumnItem);
                        // The add item is disabled while any row reports an error, as
                        // ValidateBeforeAdd asks.
                        if (ValidateBeforeAdd && AllRowsHaveErrorInfoData() == false) unBoundColumnItem.IsEnabled = false;
                        else unBoundColumnItem.IsEnabled = true;
                    }
                }
                else if (e.MenuType == GridMenuType.RowCell)
                {
                    if (AllowDeleteButton)
                    {
                        // "Delete Row" is offered only when the grid has rows.
                        if (Grid.VisibleRowCount > 0)
                        {
                            e.Customizations.Add(this.deleteUnBoundColumn);
                        }
                    }
                    if (AllowAddButton)
                    {
                        e.Customizations.Add(this.unBoundColumnItem);
                        if (ValidateBeforeAdd && AllRowsHaveErrorInfoData() == false) unBoundColumnItem.IsEnabled = false;
                        else unBoundColumnItem.IsEnabled = true;
                    }
                }
            }
            catch (Exception vExc)
            {
                // Menu-building errors are shown as a message instead of thrown.
                var vRslt = MessageHelper.Show(vExc.Message);
            }
        }

        #endregion

        #region Handling Layout Clicks

        /// <summary>
        /// Opens a spreadsheet window over this view and places it in the parent's own tabs, else
        /// in the first DXTabControl inside the parent, else as a new document panel in the hosting
        /// tabbed group.
        /// </summary>
        private void grid_file_menu_Click(ExportState vExportState)
        {
            if (Grid != null)
            {
                if (ExcelOptHis != null && OptHisEntry != null)
                {
                    ExcelOptHis(OptHisEntry, "Preview");
                }
                activeBaseControl = this.GetBaseControl();
                if (ExecuteBaseFunc != null)
                {
                    var args = new string[] { activeBaseControl._MenuName, "Preview" };
                    ExecuteBaseFunc(BaseAction.Log, args);
                }
                dynamic ActiveWindow = LayoutHelper.FindParentObject<UserControl>(activeBaseControl);
                // The loading flag is set and cleared around creation; the loading-panel changes
                // are queued and run after this method returns.
                activeBaseControl.IsLoading = true;
                StoreSelectionBox(true);
                FenraTo.CustomControl.SpreedSheetWindow vSpreedSheetWindow = new FenraTo.CustomControl.SpreedSheetWindow((TableView)Grid.View);
                ActiveName = activeBaseControl != null ? activeBaseControl.TitleHint : string.Empty;
                activeBaseControl.IsLoading = false;
                StoreSelectionBox(false);
                if (activeBaseControl.ActAsTabControl) activeBaseControl.AddTabItem(vSpreedSheetWindow, "Spread Sheet" + ActiveName);
                else if (LayoutHelper.FindElementByType<DXTabControl>(activeBaseControl) != null)
                {
                    DXTabItem vTabItem = new DXTabItem();
                    vTabItem.Header = "Spread Sheet: " + activeBaseControl.Title;
                    vTabItem.Content = vSpreedSheetWindow;
                    LayoutHelper.FindElementByType<DXTabControl>(activeBaseControl).Items.Add(vTabItem);
                }
                else
                {
                    // The window is found through a fixed tree: the UserControl must be a
                    // BaseControl inside a ContentPresenter inside a DocumentPanel inside a
                    // TabbedGroup; any other tree throws.
                    dynamic HostingTabGroup = ((DocumentPanel)((ContentPresenter)((BaseControl)ActiveWindow).Parent).Parent).Parent;
                    DocumentPanel vDocPanelHostGenerated = new DocumentPanel();
                    vDocPanelHostGenerated.ClosingBehavior = ClosingBehavior.ImmediatelyRemove;
                    vDocPanelHostGenerated.Content = vSpreedSheetWindow;
                    vDocPanelHostGenerated.Caption = "Spread Sheet: " + activeBaseControl.Title;
                    vDocPanelHostGenerated.MDIMergeStyle = MDIMergeStyle.WhenLoadedOrChildActivated;
                    vDocPanelHostGenerated.FloatOnDoubleClick = true;
                    vDocPanelHostGenerated.ShowPinButton = true;
                    vDocPanelHostGenerated.ShowRestoreButton = true;
                    vDocPanelHostGenerated.ShowMinimizeButton = true;
                    vDocPanelHostGenerated.ShowMaximizeButton = true;
                    vDocPanelHostGenerated.ShowRestoreButton = true;
                    vDocPanelHostGenerated.ShowBorder = true;
                    vDocPanelHostGenerated.AllowContextMenu = false;
                    ((TabbedGroup)HostingTabGroup).Items.Add(vDocPanelHostGenerated);
                    // Selects the panel just added, which is last in the group.
                    HostingTabGroup.SelectedTabIndex = HostingTabGroup.Items.Count - 1;
                }
            }
        }

        #region Grid_Progess

        /// <summary>
        /// Shows the wait indicator while the grid is disabled.
        /// </summary>
        private void Grid_IsEnabledChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                disableSource.Visibility = System.Windows.Visibility.Collapsed;
            }
            else
            {
                disableSource.Visibility = System.Windows.Visibility.Visible;
            }
        }
        #endregion

        #endregion

        /// <summary>
        /// Runs once: it hooks the grid's enabled changes, builds the styled indicator and places
        /// it beside the "DisableSource" element in that element's parent Grid when found, then
        /// creates the printable link used by preview and PDF.
        /// </summary>
        private void EvraNex_Loaded(object sender, RoutedEventArgs e)
        {
            Loaded -= EvraNex_Loaded;
            GridDataInfoError();
            if (disableSource == null)
            {
                Grid.IsEnabledChanged += new DependencyPropertyChangedEventHandler(Grid_IsEnabledChanged);
                WaitIndicator NeedGrid = Grid.FindChild<WaitIndicator>("DisableSource");
                disableSource = new WaitIndicator()
                {
                    Style = Application.Current.Resources["WaitIndicatorStyle"] as Style
                };
                disableSource.Visibility = System.Windows.Visibility.Collapsed;
                if (NeedGrid != null)
                {
                    // The found element's parent must be a Grid for the cast to succeed.
                    var Dummy = ((System.Windows.Controls.Grid)NeedGrid.Parent).Children.Add(disableSource);
                }
            }
            this._PrintableControlLink = new PrintableControlLink(this);
            this._PrintableControlLink.PrintCompleted += _PrintableControlLink_PrintCompleted;
        }

        /// <summary>
        /// Clears the parent's loading flag and reports completion.
        /// </summary>
        private void _PrintableControlLink_PrintCompleted(object src, System.ComponentModel.AsyncCompletedEventArgs res)
        {
            if (activeBaseControl != null) activeBaseControl.IsLoading = false;
            var Ert = MessageHelper.Show("Printing completed");//Moved Here To avoid cross thread overlaps error
        }

        /// <summary>
        /// Raises PreviewKeyPressed and then runs the base key handling for every key, before the
        /// checks in OnPreviewKeyDown.
        /// </summary>
        private void RaisePreviewKeyPressed(KeyEventArgs e)
        {
            if (PreviewKeyPressed != null)
            {
                PreviewKeyPressed(this, new PreviewKeyPressedArgs(e));
            }
            base.OnPreviewKeyDown(e);
            BaseControl vBaseControl = this.GetBaseControl();
        }

        /// <summary>
        /// An open window navigator gets first claim on keys and Escape; otherwise Shift+C copies
        /// the focused cell's display text, Escape asks the parent to cancel, and Shift+Right moves
        /// to NextFocusElement. The Tab and Delete checks below run after any branch that did not
        /// return.
        /// </summary>
        protected override void OnPreviewKeyDown(KeyEventArgs e)
        {
            RaisePreviewKeyPressed(e);

            if (MyKeyBoardManager.CurrWindowNavigator != null && MyKeyBoardManager.CurrWindowNavigator.IsOpen)
            {
                if (MyKeyBoardManager.TryExecuteKey(this.GetBaseControl(), e))
                {
                    e.Handled = true;
                    base.OnPreviewKeyDown(e);
                    return;
                }
                if (e.Key == Key.Escape && MyKeyBoardManager.TryExecuteCancel(this.GetBaseControl(), e, null))
                {
                    e.Handled = true;
                    base.OnPreviewKeyDown(e);
                    return;
                }
            }
            else if (Keyboard2.IsShiftPressed && e.Key == Key.C)
            {
                string _str = string.Empty;
                try
                {
                    // Clipboard and lookup errors are ignored, and the key is marked handled
                    // either way.
                    if (Grid.CurrentColumn.FieldName != null) _str = Grid.GetFocusedRowCellDisplayText(Grid.CurrentColumn.FieldName);

                    Clipboard.SetText(_str);
                }
                catch (Exception)
                {
                }
                e.Handled = true;
            }
            else
            {
                // Lets the base control close when the cancel key closes it.
                if (e.Key == Key.Escape && MyKeyBoardManager.TryExecuteCancel(this.GetBaseControl(), e, null))
                {
                    e.Handled = true;
                    base.OnPreviewKeyDown(e);
                    return;
                }
                if (e.Key == Key.Right && Keyboard2.IsShiftPressed)
                {
                    e.Handled = true;
                    if (NextFocusElement != null)
                    {
                        NextFocusElement.Focus();
                        return;
                    }
                    base.OnPreviewKeyDown(e);
                }
            }

            // Tab without Shift adds a row only on the last row's last focusable column: with 5
            // rows, handle 4 gives onNextRow 5, which equals VisibleRowCount.
            if (AllowAddButton && !Keyboard2.IsShiftPressed && e.Key == Key.Tab)
            {
                GridColumn currColumn = Grid.CurrentColumn as GridColumn;
                int onNextRow = FocusedRowHandle + 1;
                GridColumn lastColumn = GetLastActiveVisibleColumn();
                if (Grid.VisibleRowCount == onNextRow && lastColumn != null && currColumn.Equals(lastColumn))
                {
                    e.Handled = true;
                    AddNewEmptyRow();
                }
            }
            else if (AllowDeleteButton && e.Key == Key.Delete)
            {
                Delete_Item_Click();
            }
        }

        /// <summary>
        /// Posts the editor value as it changes so edits are committed at once; that one row handle
        /// returns without posting.
        /// </summary>
        private static void CommitOnCellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.RowHandle == -999997) return;
            (sender as EvraNex).PostEditor();
        }

        private void EvraNex_ShownEditor(object sender, EditorEventArgs e)
        {
        }

        #region Custom Code
        /// <summary>
        /// Unless DisposReq is false, drops references, unhooks the view's and link's handlers
        /// before nulling the link, detaches the grid, clears the columns (ignoring errors) and
        /// clears the DataContext.
        /// </summary>
        public void Dispose()
        {
            if (!DisposReq) return;
            unBoundColumnItem = null;
            deleteUnBoundColumn = null;
            _EmailParameter = null;
            PreviewKeyPressed = null;

            selectionBox = null;
            _ActiveColumn = null;
            ColumnSelectionCheckBox = null;
            activeExistingCalculatedColumn = null;
            incrementor = 0;
            ActiveName = null;
            prevHeaderTemplate = null;

            ShowGridMenu -= EvraNex_ShowGridMenu;
            ShownEditor -= EvraNex_ShownEditor;
            this.Loaded -= EvraNex_Loaded;
            CellValueChanging -= EvraNex.CommitOnCellValueChanging;


            if (this._PrintableControlLink != null)
            {
                this._PrintableControlLink.CreateDocumentStarted -= _PrintableControlLink_CreateDocumentStarted;
                this._PrintableControlLink.CreateDocumentFinished -= _PrintableControlLink_CreateDocumentFinished;
            }
            this._PrintableControlLink = null;

            LoadedLayout = null;
            ReportCode = null;
            if (Grid != null)
            {
                Grid.IsEnabledChanged -= Grid_IsEnabledChanged;
                Grid.DataContext = null;
            }
            if (disableSource != null) disableSource = null;
            try
            {
                Columns.Clear();
            }
            catch (Exception) { }
            DataContext = null;
        }

        #endregion

        /// <summary>
        /// Header and unbound type shown for editing in the DataLayoutControl that
        /// expressionEditorControl_Loaded adds to the editor.
        /// </summary>
        public class UnBoundColumn
        {
            public string Header { get; set; }
            public DevExpress.Data.UnboundColumnType ColumnType { get; set; }
        }

        /// <summary>
        /// Expression editor that carries an UnBoundColumn for the layout control bound to it.
        /// </summary>
        public class MyExpressionEditorControl : ExpressionEditorControl
        {
            public MyExpressionEditorControl(ColumnBase vColumn)
                : base(vColumn)
            {

            }
            private UnBoundColumn myUnBoundColumn;
            public UnBoundColumn UnBoundColumn
            {
                get
                {
                    return myUnBoundColumn;
                }
                set
                {
                    myUnBoundColumn = value;
                }
            }
        }
    }
}
