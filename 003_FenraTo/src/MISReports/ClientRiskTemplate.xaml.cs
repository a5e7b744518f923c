/*
 * A WPF control for viewing, adding, editing and deleting client risk templates. A template is a
 * code plus a grid of per-risk-ID rows of margin settings and flags, read from and written to a
 * remote MIS reports service through async calls. The constructor wires the CRUD toolbar to the
 * button handlers and starts two service calls. Margin types fill the grid's margin-type editor,
 * and the risk-ID reply triggers FetchRecords(1). Its completion handler decodes every template
 * into _listClient, maps one-letter margin codes to names and shows the rows whose NROWNUMBER
 * equals the requested page. Save flattens all grid rows into one delimited string tagged with the
 * current CRUD state. Search filters the already loaded _listClient instead of calling the
 * service.
 */
namespace FenraTo.MISReports
{
    #region NameSpace declarations

    using AppControls;
    using DevExpress.Xpf.Bars;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using FenraTo.MISReportProxy;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Linq;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Media.Animation;
    using FenraTo.LDErrorWriter;
    using System.Windows.Threading;
    #endregion

    public partial class ClientRiskTemplate : BaseControl, IBaseControl
    {
        #region VARIABLES


        /// <summary>
        /// Service client, replaced by a new instance before each delete, save, fetch or risk-ID
        /// reload; handlers that unsubscribe through this field, and Dispose, act on whichever
        /// instance it holds at that moment.
        /// </summary>
        MISReportsServiceClient objService = null;
        /// <summary>
        /// Search dialog created once and reused for every search; its SearchDone and Closed
        /// handlers are attached in the constructor.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        /// <summary>
        /// Header select-all check box, captured when it raises Loaded, so it stays null until the
        /// grid header has been built.
        /// </summary>
        CheckBox chkSelectAll = null;
        /// <summary>
        /// Margin-type list built each time the lookup opens; the dialog's close delegate reads its
        /// selection back from this field.
        /// </summary>
        ListBoxEdit lcList = null;
        /// <summary>
        /// Holds the most recent "Apply to all selected" menu item; a new one is created every time
        /// the cell menu opens.
        /// </summary>
        BarButtonItem bi = null;
        SearchBox generateCol = null;
        /// <summary>
        /// Record number asked for by the latest FetchRecords; the fetch completion keeps only rows
        /// whose NROWNUMBER equals it.
        /// </summary>
        int? lnRecNo;
        /// <summary>
        /// Page number the pager shows; starts at 1 and follows pager changes and completed
        /// fetches.
        /// </summary>
        int? ln_RecNo = 1;

        /// <summary>
        /// Highest NROWNUMBER in the last fetch, passed to the pager as its record count.
        /// </summary>
        int LastRecordNumber = 0;

        //Grid Variables
        int searchcount = 0;
        /// <summary>
        /// Validation flags: SaveClick resets them to 0, sets one to 1 when a row's value exceeds
        /// 100, and Validations turns the first set flag into a message.
        /// </summary>
        int AdditionalMarginCheck = 0;
        int TopUpPerSpanCheck = 0;
        int TopUpPerExposureCheck = 0;
        int margincheck = 0;
        /// <summary>
        /// Passed to Validations only to build the margin-type message text.
        /// </summary>
        int RiskID = 0;
        int percentCheck = 0;

        /// <summary>
        /// "Inserted", "Updated", "Deleted" or empty; set by the CRUD delegates and read by
        /// SaveClick, the grid menus and the save completion, and sent to the service as the
        /// operation name.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string lcCodeType = string.Empty;
        string str = string.Empty;
        string FieldName = string.Empty;
        string searchFilter = string.Empty;
        string strFieldName = string.Empty;
        /// <summary>
        /// Row payload that SaveClick builds for the service.
        /// </summary>
        string icRiskTemplateDetails = string.Empty;
        string riskid = string.Empty;
        string margintype = string.Empty;
        string RiskTemplateCode = string.Empty;
        string MarginType = string.Empty;
        string FieldHeader = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string _marginchar = string.Empty;
        string _marginType = string.Empty;

        /// <summary>
        /// Lists shared between the async handlers: _listMargin holds margin types sorted by name,
        /// _listRiskID the risk-ID rows, and _listClient every template row from the last fetch,
        /// which paging and search filter.
        /// </summary>
        List<ListContainer> _listMarRisk = null;
        List<GetMarginType> _listMargin = null;
        List<GetClientRiskTemplate> _listRiskID = null;
        /// <summary>
        /// Rows appended by CreateRow; once CreateRow runs it becomes the grid's source, replacing
        /// whatever the grid showed.
        /// </summary>
        List<GetClientRiskTemplate> _listAddRow = new List<GetClientRiskTemplate>();
        List<GetClientRiskTemplate> _listFinalRisk = null;
        List<GetClientRiskTemplate> _listClient = new List<GetClientRiskTemplate>();
        /// <summary>
        /// Grid source captured when editing starts.
        /// </summary>
        List<GetClientRiskTemplate> listprevious = new List<GetClientRiskTemplate>();
        List<GetMarginType> _listInsert = null;
        List<tbllds> lstShortcutInfo = null;
        List<GetClientRiskTemplate> list = null;
        List<GetClientRiskTemplate> listdistinct = null;
        List<GetClientRiskTemplate> _temp = null;
        List<ListContainer> _listtemp = null;
        List<ListContainer> _lsttemp = null;
        #endregion

        #region CONSTRUCTOR
        /// <summary>
        /// Sets up the CRUD delegates, then starts the margin-type and risk-ID requests, which may
        /// complete in either order. The risk-ID completion is what calls FetchRecords(1), so
        /// template rows load only after risk-ID names are available for lookup.
        /// </summary>
        public ClientRiskTemplate()
        {
            InitializeComponent();
            _CurrCRUDControl = this.crud;
            // Each delegate records the CRUD state before calling its handler, because the
            // handler, SaveClick and the save completion all branch on that string.
            this.crud.AddFunc = () =>
            {
                this.CurrCRUDState = "Inserted";
                this.btnbasic_AddClick(null, null);
                return true;
            };
            this.crud.EditFunc = () =>
            {
                this.CurrCRUDState = "Updated";
                this.btnbasic_EditClick(null, null);
                return true;
            };
            this.crud.DeleteFunc = () =>
            {
                this.CurrCRUDState = "Deleted";
                this.btnbasic_DeleteClick(null, null);
                return true;
            };
            // Save leaves the state alone, so SaveClick sees the state that the preceding Add or
            // Edit set.
            this.crud.SaveFunc = () =>
            {
                this.btnbasic_SaveClick(null, null);
                return true;
            };
            this.crud.SearchFunc = () =>
            {
                this.btnBasic_SearchClick(null, null);
                return true;
            };
            this.crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel throws away unsaved grid edits by reloading page 1 from the service, hides
            // the selection column and returns the code box to read-only.
            this.crud.CancelFunc = () =>
            {
                // Unchecking runs chkSelectAll_Unchecked, which clears NSelect on every visible
                // row before the reload.
                if (chkSelectAll.IsChecked == true)
                    chkSelectAll.IsChecked = false;
                this.gcProductRiskID.Columns[0].Visible = false;
                CurrCRUDState = string.Empty;
                EnableDisable(true);
                ReadOnly(true);
                this.FetchRecords(1);
                myPager.IsEnabled = true;
                // Focus is queued on the dispatcher so it runs after the current event and layout
                // work rather than being lost during the reload.
                this.Dispatcher.BeginInvoke(() => { ctxtRiskTemplateCode.Focus(); });

                return true;
            };
            // Created here so the lists exist before any service reply or handler reads them.
            _listMarRisk = new List<ListContainer>();
            _listMargin = new List<GetMarginType>();
            _listFinalRisk = new List<GetClientRiskTemplate>();
            ReadOnly(true);
            this.IsLoading = true;

            // SearchDone and Closed are subscribed once here; frmSearch_Closed detaches SearchDone
            // and attaches it again for the next search.
            this.frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            this.frmSearch.Closed += new EventHandler(frmSearch_Closed);
            // Margin-type reply fills the grid's margin-type editor; see
            // obj_GetMarginTypeCompleted.
            objService = ServiceFactory.CreateMISReportsClient();
            objService.GetMarginTypeCompleted += new EventHandler<GetMarginTypeCompletedEventArgs>(obj_GetMarginTypeCompleted);
            objService.GetMarginTypeAsync();

            this.IsLoading = true;
            // This handler is the one that starts the first FetchRecords(1), after the risk IDs
            // arrive.
            objService.GetRiskIDCompleted += new EventHandler<GetRiskIDCompletedEventArgs>(obj1_GetRiskIDCompleted);
            objService.GetRiskIDAsync();

            // Fills the shortcut-key help grid shown by the Info button.
            this.ShortCutBind();
        }
        #endregion

        #region UNUSED
        /// <summary>
        /// Menu handler that copies the focused row into a new row through CreateRow.
        /// </summary>
        void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRow();
        }
        #endregion UNUSED

        #region GridComboAndEdit

        /// <summary>
        /// Decides whether a cell editor may open. Negative handles belong to non-data rows, so
        /// nothing is checked there. The cancel flag is cleared only for the margin-type column in
        /// rows whose margin type reads "Calculated"; other columns keep the grid's own decision.
        /// </summary>
        private void grProductRiskID_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (gcProductRiskID.View.FocusedRowHandle < 0)
                return;

            // Only rows carrying a CODETYPE value take part in this check.
            if (gcProductRiskID.GetFocusedRowCellValue("CODETYPE") != null)
            {
                this.lcCodeType = gcProductRiskID.GetFocusedRowCellValue("MarginType").ToString().Trim();

                if (e.Column.Name == "colMarginType" && this.lcCodeType == "Calculated")
                    e.Cancel = false;
            }
        }
        #endregion

        #region ShowLookUp
        /// <summary>
        /// Opens a floating list of margin types for the MarginType column. When the list closes,
        /// the chosen type's name is written into the focused row and the edit is committed; other
        /// columns do nothing.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (gcProductRiskID.CurrentColumn.FieldName.Equals("MarginType"))
            {
                lcList = new ListBoxEdit();
                lcList.ItemsSource = _listMargin;
                lcList.DisplayMember = "MarginType";
                // The value member is the margin character, but the cell receives the item's
                // MarginType name, because the grid holds names; SaveClick later reduces a name to
                // its first letter.
                lcList.ValueMember = "MarginChar";
                // Preselects the first margin type, so the list opens with an item already chosen.
                lcList.SelectedIndex = 0;
                DialogClosedDelegate dialogDelegate = (dialogResult) =>
                {
                    try
                    {
                        gcProductRiskID.View.ShowEditor();
                        // No selection leaves the cell unchanged.
                        if (lcList.EditValue == null)
                            return;

                        str = lcList.SelectedItem.ToString();
                        GetMarginType marginlist = (GetMarginType)lcList.SelectedItem;
                        gcProductRiskID.SetCellValue(gcProductRiskID.View.FocusedRowHandle, gcProductRiskID.Columns["MarginType"], marginlist.MarginType);
                        gcProductRiskID.View.CommitEditing();
                        return;
                    }
                    catch (Exception ex)
                    {
                        // Errors while writing the chosen value are logged and the dialog still
                        // closes.
                        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                        return;
                    }
                };
                // The lookup is anchored to the grid's active editor and opens at a fixed 450 by
                // 200 size.
                FloatingContainer.ShowDialogContent(lcList, this.gcProductRiskID.View.ActiveEditor, new System.Windows.Size(450, 200), new FloatingContainerParameters() { ClosedDelegate = dialogDelegate, Title = "Select Margin Type" });
            }
        }

        #endregion
        #region BasicButtonClick

        /// <summary>
        /// Switches the form into entry of a new template. Clearing LayoutRoot.DataContext makes
        /// Edit, Delete and Search refuse until a fetch sets it again. ClearsText then reloads the
        /// risk IDs, whose reply becomes one grid row per risk ID, each set to DEFAULT MARGIN.
        /// </summary>
        void btnbasic_AddClick(object sender, BasicButtonArgs e)
        {
            this.IsLoading = true;

            EnableDisable(true);
            ReadOnly(false);
            AllowEditing(true);
            this.Dispatcher.BeginInvoke(() => { ctxtRiskTemplateCode.Focus(); });
            LayoutRoot.DataContext = null;
            myPager.IsEnabled = false;
            ClearsText();

            // Column 0 is the NSelect selection column used by the apply-to-selected helpers; it
            // is hidden again after a save or cancel.
            gcProductRiskID.Columns[0].Visible = true;
        }
        /// <summary>
        /// Starts editing the loaded template, which needs a non-null LayoutRoot.DataContext. The
        /// code box is disabled so the rows are saved under the same template code that was loaded.
        /// </summary>
        void btnbasic_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                this.ctxtRiskTemplateCode.IsEnabled = false;
                this.AllowEditing(true);

                listprevious = (List<GetClientRiskTemplate>)gcProductRiskID.ItemsSource;

                // Only BROKER MARGIN entries are kept for the margin-type column's data context in
                // edit mode.
                _listInsert = _listMargin.Where(obj => obj.MarginType == "BROKER MARGIN").ToList();

                colMarginType.DataContext = _listInsert;

                // The risk-ID column is bound to the latest risk-ID list.
                colRiskID.DataContext = _listRiskID;

                gcProductRiskID.ItemsSource = listprevious;
                gcProductRiskID.Columns[0].Visible = true;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }
        /// <summary>
        /// Deletes the template whose code is in the code box. It needs loaded data and sends
        /// single spaces instead of row details, with the "Deleted" state; the completion then
        /// refetches page 1.
        /// </summary>
        void btnbasic_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                objService = ServiceFactory.CreateMISReportsClient();
                objService.SetClientRiskTemplateCompleted += new EventHandler<SetClientRiskTemplateCompletedEventArgs>(mClient_SetClientRiskTemplateCompleted);
                this.Dispatcher.BeginInvoke(() => { ctxtRiskTemplateCode.Focus(); });
                // The leading 0 is the same value SaveClick passes as its first argument.
                objService.SetClientRiskTemplateAsync(0, ctxtRiskTemplateCode.Text, " ", " ", Convert.ToString(CurrCRUDState));
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }
        /// <summary>
        /// Exceptions from SaveClick are logged here. When the exception comes from reading the
        /// grid cells, the request is never sent.
        /// </summary>
        void btnbasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region SelectAllCheckBox
        /// <summary>
        /// Keeps the header check box so AllowEditing and the save and cancel paths can reach it.
        /// </summary>
        private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
        {
            chkSelectAll = (CheckBox)sender;
        }
        /// <summary>
        /// Clears NSelect on row handles 0 to VisibleRowCount minus 1, so rows hidden by a filter
        /// keep their selection.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                int titem = 0;
                titem = 0;
                for (titem = 0; titem < gcProductRiskID.VisibleRowCount; titem++)
                {
                    gcProductRiskID.SetCellValue(titem, "NSelect", 0);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sets NSelect to 1 on every visible row. The apply-to-selected helpers then treat each of
        /// those rows as a copy target.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                int titem = 0;
                titem = 0;

                for (titem = 0; titem < gcProductRiskID.VisibleRowCount; titem++)
                {
                    gcProductRiskID.SetCellValue(titem, "NSelect", 1);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Cell Updations Based On Row
        /// <summary>
        /// Adds "Apply to all selected" to the cell menu, but only while inserting or updating and
        /// only for the 17 editable value columns. The edit is committed first so the value that
        /// will be copied is the one just typed.
        /// </summary>
        private void grProductRiskID_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            if (this.CurrCRUDState.Equals("Inserted") || this.CurrCRUDState.Equals("Updated"))
            {
                this.grProductRiskID.CommitEditing();

                if (e.MenuInfo.Column.FieldName.Equals("AdditionalMarginPercent") || e.MenuInfo.Column.FieldName.Equals("TopUpPerSpan") ||
                    e.MenuInfo.Column.FieldName.Equals("TopUpPerExposure") || e.MenuInfo.Column.FieldName.Equals("MarginPercent") ||
                    e.MenuInfo.Column.FieldName.Equals("DeliveryPercent") || e.MenuInfo.Column.FieldName.Equals("M2MProfitBenefit") ||
                    e.MenuInfo.Column.FieldName.Equals("M2MLossBenefit") || e.MenuInfo.Column.FieldName.Equals("BookedProfitBenefit") ||
                    e.MenuInfo.Column.FieldName.Equals("BookedLossBenefit") || e.MenuInfo.Column.FieldName.Equals("IngoreSpanMargin") ||
                    e.MenuInfo.Column.FieldName.Equals("IngoreDervExpoMargin") || e.MenuInfo.Column.FieldName.Equals("MarginOrderAllowed") ||
                    e.MenuInfo.Column.FieldName.Equals("DeliveryOrderAllowed") || e.MenuInfo.Column.FieldName.Equals("MarginType") ||
                    e.MenuInfo.Column.FieldName.Equals("nPOA") || e.MenuInfo.Column.FieldName.Equals("nBEN") || e.MenuInfo.Column.FieldName.Equals("nCollat"))
                {
                    // A new item and handler are created each time the menu opens; the field keeps
                    // only the latest one.
                    bi = new BarButtonItem { Content = "Apply to all selected", Name = "bbiApplyValue" };

                    this.bi.ItemClick += new ItemClickEventHandler(ApplyCellValue_ItemClick);
                    e.Customizations.Add(bi);
                }
            }
        }
        /// <summary>
        /// Copies the clicked cell's value to every visible row whose NSelect is 1. The isNumber
        /// flag has three states: true for integer flag columns, false for percentage doubles, and
        /// null for the MarginType string. For example, a MarginPercent of 12.5 is written as 12.5
        /// to each selected row, while an nPOA of 1 passes through value as 1.0 and is written back
        /// as int 1.
        /// </summary>
        private void ApplyCellValue_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo info = this.grProductRiskID.GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
            {
                string fieldName = info.Column.FieldName;
                double value = 0;
                int intvalue = 0;
                bool? isNumber = false;
                // Local copy of the string value, separate from the field of the same name.
                string str = string.Empty;

                switch (fieldName)
                {
                    case "AdditionalMarginPercent":
                        value = ((GetClientRiskTemplate)(info).Row.Row).AdditionalMarginPercent;
                        break;
                    case "TopUpPerSpan":
                        value = ((GetClientRiskTemplate)(info).Row.Row).TopUpPerSpan;
                        break;
                    case "TopUpPerExposure":
                        value = ((GetClientRiskTemplate)(info).Row.Row).TopUpPerExposure;
                        break;
                    case "MarginPercent":
                        value = ((GetClientRiskTemplate)(info).Row.Row).MarginPercent;
                        break;
                    case "DeliveryPercent":
                        value = ((GetClientRiskTemplate)(info).Row.Row).DeliveryPercent;
                        break;
                    case "M2MProfitBenefit":
                        value = ((GetClientRiskTemplate)(info).Row.Row).M2MProfitBenefit;
                        isNumber = true;
                        break;
                    case "M2MLossBenefit":
                        value = ((GetClientRiskTemplate)(info).Row.Row).M2MLossBenefit;
                        isNumber = true;
                        break;
                    case "BookedProfitBenefit":
                        value = ((GetClientRiskTemplate)(info).Row.Row).BookedProfitBenefit;
                        isNumber = true;
                        break;
                    case "BookedLossBenefit":
                        value = ((GetClientRiskTemplate)(info).Row.Row).BookedLossBenefit;
                        isNumber = true;
                        break;
                    case "IngoreSpanMargin":
                        value = ((GetClientRiskTemplate)(info).Row.Row).IngoreSpanMargin;
                        isNumber = true;
                        break;
                    case "IngoreDervExpoMargin":
                        value = ((GetClientRiskTemplate)(info).Row.Row).IngoreDervExpoMargin;
                        isNumber = true;
                        break;
                    case "MarginOrderAllowed":
                        value = ((GetClientRiskTemplate)(info).Row.Row).MarginOrderAllowed;
                        isNumber = true;
                        break;
                    case "DeliveryOrderAllowed":
                        value = ((GetClientRiskTemplate)(info).Row.Row).DeliveryOrderAllowed;
                        isNumber = true;
                        break;
                    case "MarginType":
                        str = ((GetClientRiskTemplate)(info).Row.Row).MarginType;
                        isNumber = null;
                        break;
                    case "nPOA":
                        value = ((GetClientRiskTemplate)(info).Row.Row).nPOA;
                        isNumber = true;
                        break;
                    case "nBEN":
                        value = ((GetClientRiskTemplate)(info).Row.Row).nBEN;
                        isNumber = true;
                        break;
                    case "nCollat":
                        value = ((GetClientRiskTemplate)(info).Row.Row).nCollat;
                        isNumber = true;
                        break;
                    default:
                        break;
                }

                // Integer columns are cast back from double so the cell receives an int boxed like
                // the rest of that column.
                if (isNumber == true)
                {
                    intvalue = (int)value;
                    for (int item = 0; item < this.gcProductRiskID.VisibleRowCount; item++)
                    {
                        // The NSelect cell is unboxed straight to int, so a cell holding any other
                        // type throws here.
                        if ((int)gcProductRiskID.GetCellValue(item, "NSelect") == 1)
                        {
                            gcProductRiskID.SetCellValue(item, fieldName, intvalue);
                        }
                    }
                }
                else if (isNumber == false)
                {
                    for (int item = 0; item < this.gcProductRiskID.VisibleRowCount; item++)
                    {
                        if ((int)gcProductRiskID.GetCellValue(item, "NSelect") == 1)
                        {
                            gcProductRiskID.SetCellValue(item, fieldName, value);
                        }
                    }
                }
                else if (isNumber == null)
                {
                    for (int item = 0; item < this.gcProductRiskID.VisibleRowCount; item++)
                    {
                        if ((int)gcProductRiskID.GetCellValue(item, "NSelect") == 1)
                        {
                            gcProductRiskID.SetCellValue(item, fieldName, str);
                        }
                    }
                }
            }
        }
        #endregion

        #region Paging with datapager and searching based on input
        /// <summary>
        /// Page numbers are NROWNUMBER values, so moving the pager refetches from the service and
        /// shows the template numbered with the new page.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        /// <summary>
        /// Opens the search dialog; its content comes later, when a radio button is chosen. The
        /// dialog needs a loaded record set, because SearchClick filters _listClient locally.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                try
                {
                    this.frmSearch.Title = "Account Search";
                    this.frmSearch.Columns.Clear();
                    frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                    frmSearch.ShowDialog();
                }
                catch (Exception ex)
                {
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                }
            }
            else
                MessageHelper.Show("No record found for Search.");
        }
        /// <summary>
        /// A radio choice such as "All", "0-9" or a starting prefix becomes the filter. searchcount
        /// is set to 1 so SearchClick fills the dialog grid once for this choice.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchcount = 1;
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                this.searchFilter = ((ContentControl)sender).Content.ToString();
                this.SearchClick(this.searchFilter);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// After the dialog closes, its handlers are detached, SearchDone is attached again for the
        /// next search, and the columns are cleared so CreateSearchWindow can rebuild them.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                this.frmSearch.Columns.Clear();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region update other rows
        /// <summary>
        /// Double-clicking a cell while inserting or updating copies that cell's value into the
        /// same column of every visible row with NSelect equal to 1. The clicked row, taken from
        /// HitInfo, is the source.
        /// </summary>
        private void grProductRiskID_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (e.HitInfo != null)
            {
                if (this.CurrCRUDState.Equals("Inserted") || this.CurrCRUDState.Equals("Updated"))
                {
                    if (gcProductRiskID.GetFocusedRow() != null)
                    {
                        // Commits the pending edit first, so a value typed but not yet committed
                        // is the one copied.
                        this.grProductRiskID.CommitEditing();
                        this.strFieldName = e.HitInfo.Column.FieldName;

                        switch (this.strFieldName)
                        {
                            case "AdditionalMarginPercent":
                            case "TopUpPerSpan":
                            case "TopUpPerExposure":
                            case "MarginPercent":
                            case "DeliveryPercent":
                            case "M2MProfitBenefit":
                            case "M2MLossBenefit":
                            case "BookedProfitBenefit":
                            case "BookedLossBenefit":
                            case "IngoreSpanMargin":
                            case "IngoreDervExpoMargin":
                            case "MarginOrderAllowed":
                            case "DeliveryOrderAllowed":
                            case "MarginType":
                            case "nPOA":
                            case "nBEN":
                            case "nCollat":
                                for (int item = 0; item < this.gcProductRiskID.VisibleRowCount; item++)
                                {
                                    if ((int)gcProductRiskID.GetCellValue(item, "NSelect") == 1)
                                    {
                                        gcProductRiskID.SetCellValue(item, this.strFieldName, gcProductRiskID.GetCellValue(e.HitInfo.RowHandle, this.strFieldName));
                                    }
                                }
                                break;
                        }
                    }
                }
            }
        }
        #endregion

        #region Copy dataitem using context menu

        /// <summary>
        /// While inserting or updating, the spin editor's own context menu is opened and the event
        /// is marked handled, so the menu holding the copy command appears.
        /// </summary>
        private void PART_Editor_ContextMenuOpening(object sender, ContextMenuEventArgs e)
        {
            if (this.CurrCRUDState.Equals("Inserted") || this.CurrCRUDState.Equals("Updated"))
            {
                (sender as SpinEdit).ContextMenu.IsOpen = true;
                e.Handled = true;
            }
        }

        /// <summary>
        /// Same copy as the double-click, but the source is the focused row and current column. The
        /// row handle is taken before the loop so every target gets the same source value.
        /// </summary>
        private void MenuItem_Click(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState.Equals("Inserted") || this.CurrCRUDState.Equals("Updated"))
            {
                if (gcProductRiskID.GetFocusedRow() != null)
                {
                    this.grProductRiskID.CommitEditing();
                    this.strFieldName = this.gcProductRiskID.CurrentColumn.FieldName;
                    int cur_row = this.grProductRiskID.FocusedRowHandle;

                    switch (this.strFieldName)
                    {
                        case "AdditionalMarginPercent":
                        case "TopUpPerSpan":
                        case "TopUpPerExposure":
                        case "MarginPercent":
                        case "DeliveryPercent":
                        case "M2MProfitBenefit":
                        case "M2MLossBenefit":
                        case "BookedProfitBenefit":
                        case "BookedLossBenefit":
                        case "IngoreSpanMargin":
                        case "IngoreDervExpoMargin":
                        case "MarginOrderAllowed":
                        case "DeliveryOrderAllowed":
                        case "MarginType":
                        case "nPOA":
                        case "nBEN":
                        case "nCollat":
                            for (int item = 0; item < this.gcProductRiskID.VisibleRowCount; item++)
                            {
                                if ((int)gcProductRiskID.GetCellValue(item, "NSelect") == 1)
                                {
                                    gcProductRiskID.SetCellValue(item, this.strFieldName, gcProductRiskID.GetCellValue(cur_row, this.strFieldName));
                                }
                            }
                            break;
                    }
                }
            }
        }
        #endregion

        #region Save Click
        /// <summary>
        /// Builds the save payload from every grid row. Each row gives 18 comma-separated fields in
        /// this order: RiskID, margin letter, four benefit flags, AdditionalMarginPercent, two
        /// ignore flags, TopUpPerSpan, TopUpPerExposure, two order flags, MarginPercent,
        /// DeliveryPercent, nPOA, nBEN and nCollat. Each row ends with ",;". For example, RiskID 3
        /// on DEFAULT MARGIN gives "3,D,1,0,1,0,5,0,0,0,0,1,1,20,100,0,0,0,;".
        /// </summary>
        public void SaveClick()
        {
            this.str = string.Empty;
            // Always 0 here; it becomes the first argument of the service call, as in Delete.
            int evalradioButton = 0;
            this.AdditionalMarginCheck = 0;
            this.TopUpPerSpanCheck = 0;
            this.TopUpPerExposureCheck = 0;
            this.margincheck = 0;

            // Convert.ToString turns a null state into an empty string, so neither case matches
            // instead of throwing.
            switch (Convert.ToString(this.CurrCRUDState))
            {
                case "Updated":
                    str = "Update";
                    break;
                case "Inserted":
                    str = "Save";
                    break;
            }
            this.icRiskTemplateDetails = string.Empty;

            // Clearing the filter makes every row visible, so the loop below serializes all rows
            // and not just the filtered ones.
            this.gcProductRiskID.FilterString = string.Empty;

            for (int item = 0; item <= gcProductRiskID.VisibleRowCount - 1; item++)
            {
                this.riskid = string.Empty;
                // Cells are read with direct casts and ToString. A null or differently typed cell
                // throws, which aborts the save before anything is sent.
                this.riskid = gcProductRiskID.GetCellValue(item, "RiskID").ToString().Trim();

                this.icRiskTemplateDetails = this.icRiskTemplateDetails + this.riskid + ",";

                this.margintype = string.Empty;
                this.margintype = gcProductRiskID.GetCellValue(item, "MarginType").ToString().Trim();

                // Only the first letter is sent, for example "BROKER MARGIN" becomes "B", the code
                // the load handler maps back to a name. An empty margin type makes Substring
                // throw.
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + this.margintype.Substring(0, 1) + ",";

                int isdeleteMark = 0;
                isdeleteMark = (int)gcProductRiskID.GetCellValue(item, "M2MProfitBenefit");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + isdeleteMark + ",";

                int m2mLossBenefit = 0;
                m2mLossBenefit = (int)gcProductRiskID.GetCellValue(item, "M2MLossBenefit");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + m2mLossBenefit + ",";

                int bookedProfitBenefit = 0;
                bookedProfitBenefit = (int)gcProductRiskID.GetCellValue(item, "BookedProfitBenefit");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + bookedProfitBenefit + ",";

                int bookedLossbenefit = 0;
                bookedLossbenefit = (int)gcProductRiskID.GetCellValue(item, "BookedLossBenefit");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + bookedLossbenefit + ",";

                double additionalmarginpercent = 0;
                additionalmarginpercent = (double)gcProductRiskID.GetCellValue(item, "AdditionalMarginPercent");
                // A value over 100 sets the flag and is left out of the string; Validations then
                // stops the send, so the shortened row never goes out. For example, 150 sets
                // AdditionalMarginCheck to 1. Zero, negative values and values from 1 to 100 are
                // appended unchanged.
                if (additionalmarginpercent > 0)
                {
                    if (additionalmarginpercent > 100)
                    {
                        this.AdditionalMarginCheck = 1;

                    }
                    else
                        this.icRiskTemplateDetails = this.icRiskTemplateDetails + additionalmarginpercent + ",";
                }
                else
                    this.icRiskTemplateDetails = this.icRiskTemplateDetails + additionalmarginpercent + ",";

                int spanmargin = 0;
                spanmargin = (int)gcProductRiskID.GetCellValue(item, "IngoreSpanMargin");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + Convert.ToString(spanmargin) + ",";

                int derivatveEsposure = 0;
                derivatveEsposure = (int)gcProductRiskID.GetCellValue(item, "IngoreDervExpoMargin");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + Convert.ToString(derivatveEsposure) + ",";

                // Same over-100 rule as above, for TopUpPerSpan.
                double topupperspan = 0;
                topupperspan = (double)gcProductRiskID.GetCellValue(item, "TopUpPerSpan");
                if (topupperspan > 0)
                {
                    if (topupperspan > 100)
                    {
                        TopUpPerSpanCheck = 1;
                    }
                    else
                        this.icRiskTemplateDetails = this.icRiskTemplateDetails + topupperspan + ",";
                }
                else
                    this.icRiskTemplateDetails = this.icRiskTemplateDetails + topupperspan + ",";

                // Same over-100 rule, for TopUpPerExposure.
                double toppervalue = 0;
                toppervalue = (double)gcProductRiskID.GetCellValue(item, "TopUpPerExposure");
                if (toppervalue > 0)
                {
                    if (toppervalue > 100)
                    {
                        this.TopUpPerExposureCheck = 1;
                    }
                    else
                        this.icRiskTemplateDetails = this.icRiskTemplateDetails + toppervalue + ",";
                }
                else
                    this.icRiskTemplateDetails = this.icRiskTemplateDetails + toppervalue + ",";

                int marginOrder = 0;
                marginOrder = (int)gcProductRiskID.GetCellValue(item, "MarginOrderAllowed");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + marginOrder + ",";

                int deliveryOrder = 0;
                deliveryOrder = (int)gcProductRiskID.GetCellValue(item, "DeliveryOrderAllowed");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + deliveryOrder + ",";

                double marginperctent = 0;
                marginperctent = (double)gcProductRiskID.GetCellValue(item, "MarginPercent");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + marginperctent + ",";

                double deliveryperctent = 0;
                deliveryperctent = (double)gcProductRiskID.GetCellValue(item, "DeliveryPercent");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + deliveryperctent + ",";

                int poa = 0;
                poa = (int)gcProductRiskID.GetCellValue(item, "nPOA");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + poa + ",";

                int ben = 0;
                ben = (int)gcProductRiskID.GetCellValue(item, "nBEN");
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + ben + ",";

                int collat = 0;
                collat = (int)gcProductRiskID.GetCellValue(item, "nCollat");
                // The last field is followed by ",;", which marks the end of the row.
                this.icRiskTemplateDetails = this.icRiskTemplateDetails + collat + ",;";
            }

            // Validations reads the flags set during the loop and the code box text.
            if (Validations(this.RiskID) == true)
            {
                objService = ServiceFactory.CreateMISReportsClient();
                objService.SetClientRiskTemplateCompleted += new EventHandler<SetClientRiskTemplateCompletedEventArgs>(mClient_SetClientRiskTemplateCompleted);
                this.Dispatcher.BeginInvoke(() => { ctxtRiskTemplateCode.Focus(); });
                // Sends the code, the row payload, an empty fourth argument and the state string;
                // the save completion handles the reply.
                objService.SetClientRiskTemplateAsync(evalradioButton, ctxtRiskTemplateCode.Text, this.icRiskTemplateDetails, "", Convert.ToString(this.CurrCRUDState));
            }
            else
            {
                // On a validation failure, the toolbar is returned to the form state matching the
                // current operation before CancelTransaction runs.
                this.IsLoading = false;
                if (this.CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Insert;
                else if (this.CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else if (this.CurrCRUDState == "Deleted")
                    crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
            }
        }
        #endregion

        #region Create new row
        /// <summary>
        /// Copies nine fields of the focused row into a new row and then shows _listAddRow as the
        /// grid's source. After this the grid lists only rows added this way. Every cell is read
        /// with a direct cast, so a null SquareOffTime or RiskID throws.
        /// </summary>
        private void CreateRow()
        {
            RiskTemplateCode = (string)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "RiskTemplateCode");
            int RiskID = (int)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "RiskID");
            MarginType = (string)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "MarginType");
            int M2MProfitBenefit = (int)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "M2MProfitBenefit");
            int M2MLossBenefit = (int)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "M2MLossBenefit");
            int BookedProfitBenefit = (int)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "BookedProfitBenefit");
            int BookedLossBenefit = (int)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "BookedLossBenefit");
            double AdditionalMarginPercent = (double)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "AdditionalMarginPercent");
            DateTime SquareOffTime = (DateTime)gcProductRiskID.GetCellValue(this.grProductRiskID.FocusedRowHandle, "SquareOffTime");

            this._listAddRow.Add(new GetClientRiskTemplate { RiskTemplateCode = RiskTemplateCode, RiskID = RiskID, MarginType = MarginType, M2MProfitBenefit = M2MProfitBenefit, M2MLossBenefit = M2MLossBenefit, BookedProfitBenefit = BookedProfitBenefit, BookedLossBenefit = BookedLossBenefit, AdditionalMarginPercent = AdditionalMarginPercent, SquareOffTime = SquareOffTime });

            // Columns 7 and 8 are made editable for the new row.
            this.gcProductRiskID.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            this.gcProductRiskID.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            gcProductRiskID.ItemsSource = this._listAddRow;
            // Focuses the appended row before the grid refreshes.
            grProductRiskID.MoveLastRow();

            gcProductRiskID.RefreshData();
        }
        #endregion

        /// <summary>
        /// Shows the shortcut help that ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region shortcutkey
        /// <summary>
        /// Fills the shortcut help table. The first three entries carry the form tag in STr4, the
        /// last three leave it empty.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CLIENTRISKTEMPLATE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLIENTRISKTEMPLATE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CLIENTRISKTEMPLATE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region MethodDefinitions
        public string GetTitle()
        {
            return "Client Risk Template";
        }
        /// <summary>
        /// Control that receives focus by default: the template code box.
        /// </summary>
        public Control DefaultFocusableControl { get { return this.ctxtRiskTemplateCode; } }

        /// <summary>
        /// Turns editing on or off for the 17 value columns. The selection column and header check
        /// box change only while the selection column is visible, so chkSelectAll must have raised
        /// Loaded before this runs with that column shown.
        /// </summary>
        public void AllowEditing(bool allow)
        {
            DevExpress.Utils.DefaultBoolean allow1 = DevExpress.Utils.DefaultBoolean.False;
            if (allow)
            {
                allow1 = DevExpress.Utils.DefaultBoolean.True;
            }
            if (this.colSelect.Visible)
            {
                this.chkSelectAll.IsEnabled = allow;
                this.colSelect.AllowEditing = allow1;
            }
            this.colMarginType.AllowEditing = allow1;
            this.colM2MProfBene.AllowEditing = allow1;
            this.colM2MLossBenefit.AllowEditing = allow1;
            this.colBookProfitBenefit.AllowEditing = allow1;
            this.colBookLossBenefit.AllowEditing = allow1;
            this.colIngoreSpanMargin.AllowEditing = allow1;
            this.colIngoreDervExpoMargin.AllowEditing = allow1;
            this.colMarginOrderAllowed.AllowEditing = allow1;
            this.colDeliveryOrderAllowed.AllowEditing = allow1;
            this.colAddMarginPerc.AllowEditing = allow1;
            this.colMarginPerc.AllowEditing = allow1;
            this.colDeliveryPerc.AllowEditing = allow1;
            this.colTopUpPerSpan.AllowEditing = allow1;
            this.colTopUpPerExposure.AllowEditing = allow1;
            this.colPOA.AllowEditing = allow1;
            this.colBEN.AllowEditing = allow1;
            this.colCollat.AllowEditing = allow1;
        }

        /// <summary>
        /// Releases the service client and its handlers, the search dialog, the check box and grid
        /// events, every list, and the named XAML elements. After this, the methods and handlers
        /// that use those fields would find nulls, so this must be the last call made on the
        /// instance.
        /// </summary>
        public void Dispose()
        {
            if (objService != null)
            {
                // The client is aborted before its handlers are detached.
                objService.Abort();
                objService.GetClientRiskTemplateCompleted -= new EventHandler<GetClientRiskTemplateCompletedEventArgs>(objService_GetClientRiskTemplateCompleted);
                objService.SetClientRiskTemplateCompleted -= new EventHandler<SetClientRiskTemplateCompletedEventArgs>(mClient_SetClientRiskTemplateCompleted);
                objService.GetMarginTypeCompleted -= new EventHandler<GetMarginTypeCompletedEventArgs>(obj_GetMarginTypeCompleted);
                objService.GetRiskIDCompleted -= new EventHandler<GetRiskIDCompletedEventArgs>(obj_GetRiskIDCompleted);
                objService.GetRiskIDCompleted -= new EventHandler<GetRiskIDCompletedEventArgs>(obj1_GetRiskIDCompleted);
                objService = null;
            }
            ln_RecNo = null;
            this.CurrCRUDState = null;
            this.lcCodeType = null;
            this.str = null;
            this.FieldName = null;
            this.searchFilter = null;
            this.strFieldName = null;
            this.icRiskTemplateDetails = null;
            this.riskid = null;
            this.margintype = null;
            this.RiskTemplateCode = null;
            this.MarginType = null;
            this.FieldHeader = null;
            this.ColumnVisible = null;
            this.ColumnWidth = null;
            this.DataType = null;
            this.ColumnSummary = null;
            this._marginchar = null;
            this._marginType = null;

            if (frmSearch != null)
            {
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            if (chkSelectAll != null)
            {
                chkSelectAll.Loaded -= new RoutedEventHandler(chkSelectAll_Loaded);
                chkSelectAll.Checked -= new RoutedEventHandler(chkSelectAll_Checked);
                chkSelectAll.Unchecked -= new RoutedEventHandler(chkSelectAll_Unchecked);
            }
            // Grid and pager event handlers are detached by name.
            this.grProductRiskID.CellValueChanged -= new CellValueChangedEventHandler(grProductRiskID_CellValueChanged);
            this.grProductRiskID.ShowingEditor -= new ShowingEditorEventHandler(grProductRiskID_ShowingEditor);
            this.grProductRiskID.ShowGridMenu -= new GridMenuEventHandler(grProductRiskID_ShowGridMenu);
            this.grProductRiskID.RowDoubleClick -= new RowDoubleClickEventHandler(grProductRiskID_RowDoubleClick);

            this.myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            this._listMarRisk = null;
            this._listMargin = null;
            this._listRiskID = null;
            this._listAddRow = null;
            this._listFinalRisk = null;
            this._listClient = null;
            this.listprevious = null;
            this._listInsert = null;
            this.lstShortcutInfo = null;
            this.list = null;
            this.listdistinct = null;
            this._temp = null;
            this._listtemp = null;
            this._lsttemp = null;

            // The grid's data source is cleared before the grid fields themselves are nulled.
            this.gcProductRiskID.ItemsSource = null;
            this.gcProductRiskID.DataContext = null;
            this.grProductRiskID.DataContext = null;
            this.frmSearch = null;
            this.crud = null;
            this.chkSelectAll = null;

            this.lcList = null;
            this.bi = null;
            this.generateCol = null;



            this.grProductRiskID.DataContext = null;
            this.LayoutRoot = null;
            this.ctxtRiskTemplateCode = null;
            this.crud = null;
            this.myPager = null;
            this.ctxtRiskTemplateID = null;
            this.gcProductRiskID = null;
            this.grProductRiskID = null;
            this.colSelect = null;
            this.gcchkNCELECT = null;
            this.colRiskID = null;
            this.colRiskIDName = null;
            this.colMarginType = null;
            this.MarginTypeEdit = null;
            this.colM2MProfBene = null;
            this.colPOA = null;
            this.colBEN = null;
            this.colCollat = null;
            this.gcchkM2MProfitBenefit = null;
            this.colM2MLossBenefit = null;
            this.gcchkM2MLossBenefit = null;
            this.colBookProfitBenefit = null;
            this.gcchkBookedProfitBenefit = null;
            this.colBookLossBenefit = null;
            this.gcchkBookLossBenefit = null;
            this.colIngoreSpanMargin = null;
            this.gcchkIngoreSpanMargin = null;
            this.colIngoreDervExpoMargin = null;
            this.gcchkIngoreDervExpoMargin = null;
            this.colAddMarginPerc = null;
            this.gctxtAddMarginPerc = null;
            this.colTopUpPerSpan = null;
            this.gctxtTopUpPerSpan = null;
            this.colTopUpPerExposure = null;
            this.gctxtTopUpPerExposure = null;
            this.Content = null;
            this.DataContext = null;
            this.LayoutRoot = null;
            this.colMarginPerc =
            this.colDeliveryPerc =
            this.colMarginOrderAllowed =
            this.colDeliveryOrderAllowed = null;
            this.gctxtMarginPerc = this.gctxtDeliveryPerc = null;
            this.gcchkMarginOrderAllowed =
            this.gcchkDeliveryOrderAllowed =
            this.gcBEN =
            this.gcCollat =
            this.gcPOA = null;
        }
        /// <summary>
        /// Stores the requested number in lnRecNo, because the completion filters rows by it, then
        /// asks a new client for template data. IsLoading stays true until the completion handler
        /// clears it.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                this.IsLoading = true;
                this.lnRecNo = RecordNumber;
                objService = ServiceFactory.CreateMISReportsClient();

                // Reset now; the completion replaces it with the decoded rows.
                list = new List<GetClientRiskTemplate>();

                objService.GetClientRiskTemplateCompleted += new EventHandler<GetClientRiskTemplateCompletedEventArgs>(objService_GetClientRiskTemplateCompleted);
                objService.GetClientRiskTemplateAsync(RecordNumber, false);
            }
            catch (Exception ex)
            {
                // Only a synchronous failure clears IsLoading here; otherwise the completion
                // handler does it.
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs the checks in a fixed order and stops at the first failure, showing one message and
        /// returning false. The order is: empty or whitespace code, margin type, additional margin,
        /// span top-up, exposure top-up. For example, a code of "RT1" with TopUpPerSpanCheck set to
        /// 1 shows the span message and returns false.
        /// </summary>
        public bool Validations(int RiskNum)
        {
            if (string.IsNullOrWhiteSpace(ctxtRiskTemplateCode.Text))
            {
                MessageHelper.Show("Risk Template Code cannot be left empty.", "Message", ctxtRiskTemplateCode);
                return false;
            }
            else if (margincheck == 1)
            {
                MessageHelper.Show("Margin Type cannot be left Empty for RiskID. " + RiskNum, "Message", gcProductRiskID);
                return false;
            }
            else if (AdditionalMarginCheck == 1)
            {
                MessageHelper.Show("Additional Margin Percent cannot be greater than 100.", "Message", gcProductRiskID);
                return false;
            }
            else if (TopUpPerSpanCheck == 1)
            {
                MessageHelper.Show("Top Up Per Span cannot be greater than 100.", "Message", gcProductRiskID);
                return false;
            }
            else if (TopUpPerExposureCheck == 1)
            {
                MessageHelper.Show("Top Up Per Exposure cannot be greater than 100.", "Message", gcProductRiskID);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Clears the code and reloads the risk IDs; obj_GetRiskIDCompleted then makes them the
        /// grid rows of a new template. It is used by Add and after a successful insert.
        /// </summary>
        public void ClearsText()
        {
            ctxtRiskTemplateCode.Text = string.Empty;
            objService = ServiceFactory.CreateMISReportsClient();
            // Empty until the reply arrives and replaces it.
            _listRiskID = new List<GetClientRiskTemplate>();
            objService.GetRiskIDCompleted += new EventHandler<GetRiskIDCompletedEventArgs>(obj_GetRiskIDCompleted);
            objService.GetRiskIDAsync();
        }
        public void EnableDisable(bool status)
        {
            ctxtRiskTemplateCode.IsEnabled = status;
        }
        public void ReadOnly(bool status)
        {
            ctxtRiskTemplateCode.IsReadOnly = status;
        }
        #endregion

        #region FindWindow related

        /// <summary>
        /// Handles a finished search. A selection with an empty code shows a message and keeps the
        /// dialog open. Otherwise the code box takes the selected code, the grid shows that
        /// template's rows from _listClient ordered by RiskID, and the dialog is hidden. A null
        /// selection lands in the catch block and is only logged.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    GetClientRiskTemplate info = frmSearch.GridControl.SelectedItem as GetClientRiskTemplate;
                    if (info.RiskTemplateCode == "")
                        MessageHelper.Show("No record has been selected.");
                    else
                    {
                        ctxtRiskTemplateCode.Text = info.RiskTemplateCode;
                        gcProductRiskID.ItemsSource = _listClient.Where(p => p.RiskTemplateCode == ctxtRiskTemplateCode.Text).OrderBy(p => p.RiskID).ToList();
                    }
                    if (info.RiskTemplateCode != "")
                    {
                        frmSearch.Hide();
                        frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                    }
                    else
                        return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Filters the loaded templates by the radio choice: "All" keeps every row, "0-9" keeps
        /// codes starting with a digit, and anything else is a case-sensitive prefix match. It then
        /// keeps the first row per code, so each template appears once. For example, rows RT1/1,
        /// RT1/2 and RX/1 with filter "R" leave RT1 and RX.
        /// </summary>
        private void SearchClick(string searchFilter)
        {
            listdistinct = new List<GetClientRiskTemplate>();

            if (searchFilter != "")
            {
                CreateSearchWindow();
                frmSearch.ItemsSource = null;
                frmSearch.GridControl.ShowLoadingPanel = true;
                List<GetClientRiskTemplate> list = null;
                if (searchFilter != "")
                {
                    if (searchFilter == "All")
                        list = _listClient.AsEnumerable().OrderBy(obj => obj.RiskTemplateCode).Distinct().ToList();
                    else if (searchFilter == "0-9")
                        list = _listClient.AsEnumerable().Where(obj => '0' <= obj.RiskTemplateCode[0] && obj.RiskTemplateCode[0] <= '9').OrderBy(obj => obj.RiskTemplateCode).ToList();
                    else
                        list = _listClient.Where(obj => obj.RiskTemplateCode.StartsWith(searchFilter)).OrderBy(obj => obj.RiskTemplateCode).ToList();

                    // The first row of each group stands for its whole template.
                    listdistinct = (from p in list
                                    group p by p.RiskTemplateCode into g
                                    select g.First()).ToList();
                }
                if (listdistinct.Count > 0)
                {

                    // searchcount 1 comes from a new radio choice; it is set to 2 after filling,
                    // so later calls for the same choice leave the dialog's contents alone.
                    if (searchcount == 1)
                    {
                        frmSearch.Columns.Clear();
                        CreateSearchWindow();
                        frmSearch.ItemsSource = listdistinct;
                        searchcount = 2;
                    }
                }
                else
                {

                    // With no match, "No Data Found" is shown only for a fresh radio choice that
                    // did not come from the dialog's refresh.
                    if (this.searchcount != 2)
                    {
                        frmSearch.ItemsSource = null;
                        searchFilter = "";
                        if (!frmSearch.IsRefreshClick)
                        {
                            MessageHelper.Show("No Data Found");
                            searchcount = 2;
                        }
                    }
                }
                // The radio handler is removed after each run; Search adds it again the next time
                // it opens.
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }
        /// <summary>
        /// Rebuilds the dialog grid with one visible 150-wide column for RiskTemplateCode, data
        /// type "C" and no summary, added through SearchBox.Generate. The field values are stored
        /// first and then passed to Generate.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                this.FieldHeader = "Risk Template Code";
                this.FieldName = "RiskTemplateCode";
                this.ColumnVisible = "Y";
                this.ColumnWidth = "150";
                this.DataType = "C";
                this.ColumnSummary = "N";
                generateCol = new SearchBox();
                generateCol.Generate(this.FieldHeader, this.FieldName, this.ColumnVisible, this.ColumnWidth, this.DataType, this.ColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Backgroundworker Events

        /// <summary>
        /// Decodes all template rows into _listClient, applies role buttons to the toolbar, and
        /// sets LayoutRoot.DataContext, which Edit, Delete and Search check. It then maps margin
        /// letters to names, attaches risk-ID names from _listRiskID, and shows only the rows whose
        /// NROWNUMBER equals lnRecNo. For example, rows numbered 1, 1 and 2 with lnRecNo 2 give a
        /// pager size of 2 and one visible row.
        /// </summary>
        void objService_GetClientRiskTemplateCompleted(object sender, GetClientRiskTemplateCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, "ErroMsg") && DeCompressor.Execute(e.Result, out _listClient, true))
            {
                if (e.RoleButton != null && e.RoleButton.Count > 0)
                    Helper.RoleButton(this.crud, e.RoleButton);

                // list and _listClient are the same object, so renaming margin types through
                // _listClient[i] also changes list[i].
                list = _listClient;

                // Column 2 loses its editor settings and falls back to plain cell editing.
                this.gcProductRiskID.Columns[2].EditSettings = null;
                LayoutRoot.DataContext = list;

                if (list.Count > 0)
                {
                    // The largest NROWNUMBER sets the pager size; templates numbered 1 to 3 give 3
                    // pages.
                    this.LastRecordNumber = list.Max(p => p.NROWNUMBER);
                    myPager.InitializePager(LastRecordNumber);

                    for (int i = 0; i < list.Count; i++)
                    {
                        _marginchar = list[i].MarginType;
                        _marginType = string.Empty;

                        // Maps V, D, H and B to their display names, so "B" becomes "BROKER
                        // MARGIN". Any other letter leaves an empty name, which SaveClick's
                        // first-letter step cannot handle.
                        switch (_marginchar)
                        {
                            case "V":
                                _marginType = "VAR MARGIN";
                                break;
                            case "D":
                                _marginType = "DEFAULT MARGIN";
                                break;
                            case "H":
                                _marginType = "HIGHEST OF VAR OR DEFAULT MARGIN";
                                break;
                            case "B":
                                _marginType = "BROKER MARGIN";
                                break;
                        }
                        _listClient[i].MarginType = _marginType;

                        // The name lookup runs only when more than one row was loaded. result[0]
                        // requires the risk ID to exist in _listRiskID, which is why the first
                        // fetch waits for the risk-ID reply.
                        if (_listClient.Count > 1)
                        {
                            List<GetClientRiskTemplate> result = _listRiskID.Where(p => p.RiskID.Equals(list[i].RiskID)).ToList();
                            _listClient[i].RiskIDName = result[0].RiskIDName;
                        }
                    }

                    // Keeps only the requested page's template, ordered by RiskID.
                    list = _listClient.Where(obj => obj.NROWNUMBER == this.lnRecNo).OrderBy(obj =>obj.RiskID).ToList();
                    gcProductRiskID.ItemsSource = list;

                    // If no row has the requested number, list is empty and the code is left
                    // as it was.
                    if (list.Count > 0)
                        ctxtRiskTemplateCode.Text = list[0].RiskTemplateCode;
                    // A loaded template is always shown read-only until Add or Edit.
                    ctxtRiskTemplateCode.IsReadOnly = true;
                    this.AllowEditing(false);
                    this.Dispatcher.BeginInvoke(() => { ctxtRiskTemplateCode.Focus(); });

                    //FOR PAGER CONTROL                            
                    this.ln_RecNo = this.lnRecNo;
                    // The pager's text box and current record follow the page that was just
                    // loaded.
                    this.myPager.TxtTop.Text = System.Convert.ToString(this.lnRecNo);
                    this.myPager._CurrRec = (int)this.ln_RecNo;
                }
            }
            else
            {
                // On a service or decode error the form is still locked, and IsLoading is cleared
                // below.
                this.AllowEditing(false);
                ctxtRiskTemplateCode.IsReadOnly = true;
                this.Dispatcher.BeginInvoke(() => { ctxtRiskTemplateCode.Focus(); });
            }
            this.IsLoading = false;
        }
        /// <summary>
        /// Handles the reply to save and delete. It hides the selection column and detaches itself,
        /// and a null result means success. After an insert the form stays in insert mode with
        /// fresh risk-ID rows. After an update or delete, page 1 is refetched and the state is
        /// cleared. A service error leads to CancelTransaction.
        /// </summary>
        void mClient_SetClientRiskTemplateCompleted(object sender, SetClientRiskTemplateCompletedEventArgs e)
        {
            this.gcProductRiskID.Columns[0].Visible = false;
            objService.SetClientRiskTemplateCompleted -= new EventHandler<SetClientRiskTemplateCompletedEventArgs>(mClient_SetClientRiskTemplateCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "", null, "ErroMsg"))
            {
                if (chkSelectAll != null && chkSelectAll.IsChecked == true)
                    chkSelectAll.IsChecked = false;
                // A non-null result skips every branch below and leaves the form as it is.
                if (e.Result == null)
                {
                    this.str = string.Empty;
                    // The state string fills the message, for example "Record Updated
                    // Successfully".
                    MessageHelper.Show("Record " + this.CurrCRUDState.ToString() + " Successfully", "Message");

                    myPager.IsEnabled = true;

                    if (this.CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the pager stays disabled because the form goes straight
                        // back to entering a new template.
                        myPager.IsEnabled = false;
                        ClearsText();
                        crud.CurrFormState = FormStates.Insert;
                        crud.CancelTransaction();
                    }
                    else if (this.CurrCRUDState.ToString() == "Deleted")
                    {
                        if (chkSelectAll != null)
                            chkSelectAll.IsEnabled = false;
                        // Reloads page 1, then resets the pager's page to match.
                        this.FetchRecords(1);
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        EnableDisable(true);
                        CurrCRUDState = string.Empty;
                    }
                    else if (this.CurrCRUDState.ToString() == "Updated")
                    {
                        chkSelectAll.IsEnabled = false;
                        this.FetchRecords(1);
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        EnableDisable(true);
                        CurrCRUDState = string.Empty;
                    }
                }
            }
            else
                crud.CancelTransaction();
        }
        /// <summary>
        /// Reply to the constructor's risk-ID request. The outer reply is a list of containers, and
        /// the first container's ListItem is decoded into both risk-ID lists before the first
        /// FetchRecords(1), whose completion needs _listRiskID for name lookup. If the reply has no
        /// container, the index fails, the error is only logged and no fetch starts.
        /// </summary>
        void obj1_GetRiskIDCompleted(object sender, GetRiskIDCompletedEventArgs e)
        {
            this.IsLoading = false;
            // Detached so this handler runs only once; later risk-ID reloads go to
            // obj_GetRiskIDCompleted.
            objService.GetRiskIDCompleted -= new EventHandler<GetRiskIDCompletedEventArgs>(obj1_GetRiskIDCompleted);
            _listtemp = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "ErroMsg") && DeCompressor.Execute(e.Result, out this._listtemp, true))
            {
                try
                {
                    _listFinalRisk = DeCompressor.Execute<List<GetClientRiskTemplate>>(this._listtemp[0].ListItem,"");

                    _listRiskID = DeCompressor.Execute<List<GetClientRiskTemplate>>(this._listtemp[0].ListItem,"");

                    FetchRecords(1);
                }
                catch (Exception ex)
                {
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                }
            }
        }
        /// <summary>
        /// Sorts the margin types by name and makes them the editor of column 3. The name serves as
        /// both display and value, so grid cells hold names such as "BROKER MARGIN", and SaveClick
        /// later reduces them to the first letter.
        /// </summary>
        void obj_GetMarginTypeCompleted(object sender, GetMarginTypeCompletedEventArgs e)
        {
            objService.GetMarginTypeCompleted -= new EventHandler<GetMarginTypeCompletedEventArgs>(obj_GetMarginTypeCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "ErroMsg") && DeCompressor.Execute(e.Result, out _listMargin, true))
            {
                try
                {
                    this._listMargin = _listMargin.OrderBy(p => p.MarginType).ToList();
                    this.MarginTypeEdit.ItemsSource = _listMargin;
                    this.MarginTypeEdit.DisplayMember = "MarginType";
                    this.MarginTypeEdit.ValueMember = "MarginType";
                    gcProductRiskID.Columns[3].EditSettings = MarginTypeEdit;
                }
                catch (Exception ex)
                {
                    // Clears the loading state if binding the margin types fails.
                    this.IsLoading = false;
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                }
            }
        }
        /// <summary>
        /// Reply to a risk-ID reload after Add or an insert. Each risk ID becomes a grid row set to
        /// DEFAULT MARGIN, so a new template starts with one row per risk ID. In the Inserted or
        /// Updated state the risk-ID column is also bound to the new list.
        /// </summary>
        void obj_GetRiskIDCompleted(object sender, GetRiskIDCompletedEventArgs e)
        {
            objService.GetRiskIDCompleted -= new EventHandler<GetRiskIDCompletedEventArgs>(obj_GetRiskIDCompleted);
            _lsttemp = new List<ListContainer>();
            // Loading stays on until the rows are bound or the reply fails.
            this.IsLoading = true;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "ErroMsg") && DeCompressor.Execute(e.Result, out this._lsttemp, true))
            {
                try
                {
                    _listRiskID = DeCompressor.Execute<List<GetClientRiskTemplate>>(this._lsttemp[0].ListItem,"");

                    // Only the "Load" state copies the list into _listFinalRisk.
                    if (Convert.ToString(this.CurrCRUDState) == "Load")
                        _listFinalRisk = _listRiskID;

                    if (Convert.ToString(this.CurrCRUDState) == "Inserted" || Convert.ToString(this.CurrCRUDState) == "Updated")
                        colRiskID.DataContext = _listRiskID;

                    for (int i = 0; i < this._listRiskID.Count; i++)
                        this._listRiskID[i].MarginType = "DEFAULT MARGIN";

                    gcProductRiskID.ItemsSource = _listRiskID;
                    this.IsLoading = false;
                }
                catch (Exception ex)
                {
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                }
            }
            else
            {
                this.IsLoading = false;
            }
        }

        #endregion

        #region Cell value check
        /// <summary>
        /// Warns when a percentage column reaches over 100 after conversion to int; the value
        /// itself stays in the cell. It reads the focused row rather than the changed row.
        /// Convert.ToInt32 rounds, so 100.4 becomes 100 with no warning and 100.6 becomes 101 with
        /// a warning. SaveClick blocks values over 100 only for AdditionalMarginPercent and the two
        /// top-up columns.
        /// </summary>
        private void grProductRiskID_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (grProductRiskID != null)
            {
                this.FieldName = e.Column.FieldName;

                if (this.FieldName.Equals("AdditionalMarginPercent") || this.FieldName.Equals("TopUpPerSpan") ||
                    this.FieldName.Equals("TopUpPerExposure") || this.FieldName.Equals("MarginPercent") ||
                    this.FieldName.Equals("DeliveryPercent"))
                {
                    int chkvalue = Convert.ToInt32(gcProductRiskID.GetCellValue(this.gcProductRiskID.View.FocusedRowHandle, FieldName));
                    if (chkvalue > 100)
                        MessageHelper.Show(Convert.ToString(e.Column.Header) + " cannot be greater than 100.");
                }
            }
        }
        #endregion

    }
}
