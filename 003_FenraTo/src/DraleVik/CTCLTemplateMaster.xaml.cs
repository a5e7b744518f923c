/*
 * Maintains instrument templates: a header (code, name, type) bound to LayoutRoot plus an editable
 * grid of per-instrument detail rows. The constructor wires the crud toolbar callbacks and asks
 * the service for the instrument lookup, whose completion calls FillRecords, whose completion
 * binds the header and calls FillGridData, whose completion merges header fields and scrip names
 * into the rows. Saving compresses the grid list, uploads it as a uniquely named file, and then
 * FileUploaded calls the save service with that file name; the save completion branches on
 * CurrCRUDState. CurrCRUDState is the shared mode string that gates every editing handler, and
 * each service call stores a fresh client in _mClient.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Utils;

namespace FenraTo.DraleVik
{
    public partial class CTCLTemplateMaster : BaseControl
    {
        #region Declaration & Instantiation
        
        /// <summary>
        /// Replaced by a new client at almost every call site, so it only ever holds the client of
        /// the most recent request; Dispose aborts and detaches handlers from that one alone, while
        /// earlier clients still raise their own completion events.
        /// </summary>
        AddonServiceClient _mClient = null;
        /// <summary>
        /// Browse window, rebuilt on every browse click; its grid is filled in the "Browse" branch
        /// of the records completion and a row double-click loads that template into the form.
        /// </summary>
        private MyBrowseWindow _mbrowseBox;
        /// <summary>
        /// Comma-joined template codes picked in the template dialog, built by btnApply_Click and
        /// sent as strTempList of the update request.
        /// </summary>
        System.Text.StringBuilder strTempList = null;
        /// <summary>
        /// Generates the export columns of dGrid from the pipe-separated specs in
        /// GridExcelColumnGenerator.
        /// </summary>
        AppControls.SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Instrument search window, recreated by btnRefresh_Click; obj_Closed reads the rows
        /// marked isSelected from its grid.
        /// </summary>
        InstrumentTemplateSearch obj = null;
        private CheckBox chkSelectAll;
        /// <summary>
        /// Grid that is never shown; it only carries the Excel export, receiving its columns from
        /// GridExcelColumnGenerator and its rows in the Excel branch of the grid completion.
        /// </summary>
        GridControl dGrid = new GridControl();
        /// <summary>
        /// Uploader for the compressed grid rows; its completion continues the save in
        /// FileUploaded.
        /// </summary>
        Uploader objUploader = null;
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Second argument of GetCTCLTemplateMasterRecordsAsync: false for the normal record
        /// request, true for browse, Excel and the template picker.
        /// </summary>
        bool AllRecords;
        /// <summary>
        /// One-based pager position; set from the pager, from the browse row's NNROWNO, and reset
        /// to 1 after delete or cancel.
        /// </summary>
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// MaxRecordNumber takes e.vCount from the records completion and sizes the pager.
        /// </summary>
        int MaxRecordNumber = 0; int IsinCodeCheck = 0; int DuplicateISINCheck = 0;
        /// <summary>
        /// Mode string: "Inserted", "Updated", "Deleted", "Excel", "Browse", "Navigate", "View" or
        /// empty. Cell menus, delete, apply and header-click handlers act only in "Inserted" or
        /// "Updated"; the save completion branches on it, and it is sent to the save service as the
        /// mode argument.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Name of the uploaded file, built in SaveClick with a new Guid and read back by
        /// FileUploaded so the save call names the same file.
        /// </summary>
        string fileName = string.Empty;
        /// <summary>
        /// strFieldName and strValue hold the column and string value being copied by the
        /// apply-to-selected handlers.
        /// </summary>
        string strFieldName = string.Empty;
        string strValue = string.Empty;
        /// <summary>
        /// FieldName and value carry the column and value between header-click and cell-changed
        /// handling.
        /// </summary>
        string FieldName = string.Empty;
        string value = string.Empty;
        string lcISINCODE = string.Empty;
        /// <summary>
        /// sRepHdr is the export heading and lcStr the message ExportDataGrid returns.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string lcSql = string.Empty;
        /// <summary>
        /// Export column specs: pipe-separated lists whose k-th entries all describe the same
        /// column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcColumnVisible = string.Empty;
                
        getCTCLTemplateMaster LDCTCLTemplateMasterSearch = new getCTCLTemplateMaster();
        /// <summary>
        /// Detail rows returned by the grid service, after header fields and scrip names are merged
        /// in.
        /// </summary>
        List<getCTCLTemplateMaster> FetchGridRecords = null;
        /// <summary>
        /// Instrument lookup taken from container index 0; maps ISINCODE to SCRIPNAME, and an empty
        /// list blocks add and edit with "Instrument Details not Defined".
        /// </summary>
        private List<ModCTCLTemplateLookup> _lcInstrumentDet = null;
        /// <summary>
        /// Service container list: index 0 holds the instrument lookup and index 1 the subtype
        /// list, both still compressed and unpacked with DeCompressor.
        /// </summary>
        List<ListContainer> loListContainer = null;
        /// <summary>
        /// Header records from the last records request; the grid completion copies their name,
        /// instrument and type into matching detail rows, and EditClick and DeleteRecord refuse to
        /// act when it is empty.
        /// </summary>
        List<getCTCLTemplateMaster> _CTCLTemplateMasterList = null;
        /// <summary>
        /// Rows already in the grid when the search window opened; obj_Closed appends them after
        /// the newly chosen instruments, and a finished save clears it.
        /// </summary>
        List<getCTCLTemplateMaster> _ListBackUp = new List<getCTCLTemplateMaster>();
        /// <summary>
        /// Grid source built by obj_Closed, or taken from the grid at the start of an edit.
        /// </summary>
        List<getCTCLTemplateMaster> _listItemsSource = new List<getCTCLTemplateMaster>();
        /// <summary>
        /// Subtype values bound to SubTypeCombo, the editor of the grid column at index 5.
        /// </summary>
        List<getCTCLTemplateMaster> _listSubtype = new List<getCTCLTemplateMaster>();
        /// <summary>
        /// Template picker dialog used to push one cell value to several templates.
        /// </summary>
        private InstruTemplateMaster objInstruTempMaster = null;
        /// <summary>
        /// Request carrying one column name, one ISINCODE and either dblVal or strVal;
        /// btnApply_Click adds the template list and sends it.
        /// </summary>
        InstruTempDetailsParams updateInstruTempDetReq = null;
        List<getCTCLTemplateMaster> listBuySell = null;
        List<getCTCLTemplateMaster> lstTemplateMaster = null;
        /// <summary>
        /// _lstInstruTempDet is the live grid list and _lstInstruTempDetCopy the copy iterated
        /// while rows are removed from it; _listSelect holds the marked rows and _listTemp the
        /// search grid's rows.
        /// </summary>
        List<getCTCLTemplateMaster> _lstInstruTempDet = null;
        List<getCTCLTemplateMaster> _lstInstruTempDetCopy = null;
        List<getCTCLTemplateMaster> _listSelect = null;
        List<getCTCLTemplateMaster> _listTemp = null;
        /// <summary>
        /// SCRIPNAME values found for one ISINCODE; only the first is used.
        /// </summary>
        List<string> _list = null;
        List<getCTCLTemplateMaster> lstTempMaster = null;
        List<getCTCLTemplateMaster> _listItem = null;
        List<getCTCLTemplateMaster> _tblld = null;
        List<getCTCLTemplateMaster> FetchRecords = null;
        /// <summary>
        /// Rows for the shortcut help grid built in ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Context-menu items, recreated each time the grid menu opens in an edit mode.
        /// </summary>
        BarButtonItem biDelete = null;
        BarButtonItem bi = null;
        BarButtonItem biDeleteMulti = null;
        
        /// <summary>
        /// Order matters: InitializeComponent must run before colSelect and the other named
        /// controls are touched, CrudCall registers the toolbar callbacks, and the instrument
        /// detail request is sent before FillBuyOrSell replaces _mClient. The detail handler stays
        /// attached to the first client, so its completion still arrives and starts
        /// FillRecords("Normal").
        /// </summary>
        public CTCLTemplateMaster()
        {
            InitializeComponent();
            // Keeps the selection checkbox column in the first position.
            colSelect.VisibleIndex = 0;
            obj = new InstrumentTemplateSearch();
            AllowMultipleInstance = false;
            // The instrument search button is only enabled in add and edit, by btnBasic_AddClick
            // and EditClick.
            btnRefresh.IsEnabled = false;
            CrudCall();
            // Set before the requests are sent; the completion handlers clear it.
            IsLoading = true;
            _mClient = ServiceFactory.CreateAddonServiceClient();
            _mClient.getCTCLTemplateInstrumentDetailCompleted += new EventHandler<FenraTo.AddonProxy.getCTCLTemplateInstrumentDetailCompletedEventArgs>(_mClient_getCTCLTemplateInstrumentDetailCompleted);
            _mClient.getCTCLTemplateInstrumentDetailAsync();
            ShortCutBind();
            FillBuyOrSell();
        }
        
        # endregion      
        
        #region Service Events
        
        /// <summary>
        /// The result is not read; the handler only detaches itself from the client that raised it.
        /// </summary>
        private void _mClient_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _mClient.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_mClient_OptionHistoryCompleted);
        }

        /// <summary>
        /// Binds the buy/sell combo editor, with the BUYORSELLALLOWED text as both display and
        /// value. When Execute reports failure the combo keeps its previous source.
        /// </summary>
        private void _mClient_fillBuySellCompleted(object sender, FenraTo.AddonProxy.fillBuySellCompletedEventArgs e)
        {
            IsLoading = false;
            listBuySell = null;
            if (DeCompressor.Execute<List<getCTCLTemplateMaster>>(e.Result, e.Error, out listBuySell))
            {
                ccboBSA.ItemsSource = listBuySell;
                ccboBSA.DisplayMember = "BUYORSELLALLOWED";
                ccboBSA.ValueMember = "BUYORSELLALLOWED";
            }
        }

        /// <summary>
        /// The handler detaches itself, so the lookup runs once per form. Only on success are the
        /// lookup and subtype lists unpacked and the first records requested; on failure no records
        /// are requested and the form stays empty.
        /// </summary>
        private void _mClient_getCTCLTemplateInstrumentDetailCompleted(object sender, getCTCLTemplateInstrumentDetailCompletedEventArgs e)
        {
            IsLoading = false;
            _mClient.getCTCLTemplateInstrumentDetailCompleted -= new EventHandler<getCTCLTemplateInstrumentDetailCompletedEventArgs>(_mClient_getCTCLTemplateInstrumentDetailCompleted);
            loListContainer = new List<ListContainer>();
            _lcInstrumentDet = new List<ModCTCLTemplateLookup>();
            if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out loListContainer))
            {
                // Index 0 is the instrument lookup and index 1 the subtype list; the container
                // must hold at least two entries or the indexer throws, and the catch-free handler
                // lets that exception propagate.
                _lcInstrumentDet = DeCompressor.Execute<List<ModCTCLTemplateLookup>>(loListContainer[0].ListItem, "");
                _listSubtype = DeCompressor.Execute<List<getCTCLTemplateMaster>>(loListContainer[1].ListItem, "");
                SubTypeCombo.ItemsSource = _listSubtype;
                SubTypeCombo.DisplayMember = "SubType";
                SubTypeCombo.ValueMember = "SubType";
                // Columns are addressed by position here, so reordering the grid's columns changes
                // which one receives the subtype editor.
                grCtclTemplate.Columns[5].EditSettings = SubTypeCombo;
                FillRecords("Normal");
            }
        }
        
        /// <summary>
        /// Handles the records request started by FillRecords. UserState echoes the cCalledFor
        /// value passed as the request's last argument, which selects the branch: "Normal" binds
        /// the first record and loads its detail rows, "Browse" fills the browse window and opens
        /// it as a tab, "Excel" requests detail rows for export. An empty result and a failed
        /// request both reset the pager, clear and lock the header, and return focus to the code
        /// box.
        /// </summary>
        private void _mClient_GetCTCLTemplateMasterRecordsCompleted(object sender, FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs e)
        {
            try
            {
                _mClient.GetCTCLTemplateMasterRecordsCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetCTCLTemplateMasterRecordsCompleted);
                _CTCLTemplateMasterList = new List<getCTCLTemplateMaster>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getCTCLTemplateMaster>>(e.Result, out _CTCLTemplateMasterList, true))
                {
                    if (_CTCLTemplateMasterList.Count > 0)
                    {
                        // Applies the permissions carried in e.RoleButton to the crud toolbar.
                        Helper.RoleButton(crud, e.RoleButton);
                        // e.vCount is the total number of records and sets the pager range.
                        if (_CTCLTemplateMasterList.Count > 0) MaxRecordNumber = e.vCount;
                        myPager.InitializePager(MaxRecordNumber);
                        if (e.UserState.Equals("Normal"))
                        {
                            CurrCRUDState = "View";
                            if (_CTCLTemplateMasterList.Count > 0)
                            {
                                // The header controls are bound through LayoutRoot's DataContext,
                                // so assigning the record fills code, name and type.
                                LayoutRoot.DataContext = _CTCLTemplateMasterList[0];
                                string strInstTempCode = _CTCLTemplateMasterList[0].CINSTTEMPLATECODE;
                                FillGridData(null, strInstTempCode);
                            }
                        }
                        else if (e.UserState.Equals("Browse"))
                        {
                            if (_CTCLTemplateMasterList.Count > 0)
                            {
                                IsLoading = false;
                                _mbrowseBox.GridControl.ItemsSource = _CTCLTemplateMasterList;
                                _mbrowseBox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                                AddTabItem(_mbrowseBox, string.Format("{0}-Browse Window", TitleHint));
                            }
                        }
                        else if (e.UserState.Equals("Excel"))
                        {
                            if (_CTCLTemplateMasterList.Count > 0)
                            {
                                // No template code is passed; the grid completion sees
                                // CurrCRUDState "Excel" and exports instead of binding the visible
                                // grid.
                                FillGridData(null, null);
                            }
                        }
                    }
                    else
                    {
                        MaxRecordNumber = e.vCount;
                        myPager.InitializePager(MaxRecordNumber);
                        ClearControls();
                        EnabledControls(false);
                        IsLoading = false;
                        myPager.IsEnabled = true;
                        // BeginInvoke queues the focus call so it runs after the current layout
                        // pass has re-enabled nothing and cleared the controls.
                        this.Dispatcher.BeginInvoke(() => { txtTemplateCode.Focus(); });
                    }
                }
                else
                {
                    MaxRecordNumber = e.vCount;
                    myPager.InitializePager(MaxRecordNumber);
                    ClearControls();
                    EnabledControls(false);
                    IsLoading = false;
                    myPager.IsEnabled = true;
                    this.Dispatcher.BeginInvoke(() => { txtTemplateCode.Focus(); });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the multi-template update: on success confirms and closes the picker,
        /// otherwise shows the error text; the picker stays open on failure so the user can retry.
        /// </summary>
        private void _mClient_UpdateInstruTempDetailsCompleted(object sender, UpdateInstruTempDetailsCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Changes saved successfully");
                objInstruTempMaster.Close();
            }
            else
            {
                MessageHelper.Show(e.Error.ToString());
            }
        }

        /// <summary>
        /// Fills the template picker's grid with every template record. The handler detaches
        /// itself; errors are only logged, leaving the picker grid empty.
        /// </summary>
        private void _mClient_GetTempMasterCompleted(object sender, FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs e)
        {
            try
            {
                _mClient.GetCTCLTemplateMasterRecordsCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetTempMasterCompleted);
                lstTemplateMaster = new List<getCTCLTemplateMaster>();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<getCTCLTemplateMaster>>(e.Result, out lstTemplateMaster, true))
                    {
                        objInstruTempMaster.grdTemplateMaster.ItemsSource = lstTemplateMaster;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Save completion. A null e.Result with no error counts as success and is handled by mode;
        /// a non-null result only clears _ListBackUp. On error the focus returns to the field of
        /// the failed mode and the crud transaction is cancelled.
        /// </summary>
        private void _mClient_getCTCLTemplateMasterSaveCompleted(object sender, FenraTo.AddonProxy.getCTCLTemplateMasterSaveCompletedEventArgs e)
        {
            IsLoading = false;
            _mClient.getCTCLTemplateMasterSaveCompleted -= new EventHandler<FenraTo.AddonProxy.getCTCLTemplateMasterSaveCompletedEventArgs>(_mClient_getCTCLTemplateMasterSaveCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", txtTemplateCode);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the form is reset for another insert: CurrCRUDState
                        // stays "Inserted", so the next save inserts again until the user cancels.
                        _ListBackUp = null;
                        btnBasic_AddClick(null, null);
                        crud.CurrFormState = FormStates.Add;
                        crud.CancelTransaction();

                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        // After an update the header is locked, the record list reloaded and the
                        // selection column hidden before the transaction is committed.
                        EnabledControls(false); 
                        FillRecords("Normal");
                        crud.CurrFormState = FormStates.Edited;
                        myPager.IsEnabled = true;
                        btnRefresh.IsEnabled = false;
                        grCtclTemplate.Columns["NSELECT"].Visible = false;
                        crud.CommitTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete the list is reloaded and the pager moved back to record
                        // 1, because the deleted record's position no longer exists.
                        FillRecords("Normal");
                        CurrentRecordNumber = 1;
                        crud.CurrFormState = FormStates.Deleted;
                        myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                        crud.CommitTransaction();
                    }

                }
                _ListBackUp = null;
            }
            else
            {
                if (CurrCRUDState == "Inserted")
                {
                    this.Dispatcher.BeginInvoke(() => { txtTemplateCode.Focus(); });
                }

                else if (CurrCRUDState == "Updated")
                {
                    this.Dispatcher.BeginInvoke(() => { txtTemplateName.Focus(); });
                }
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Loads the detail rows of one template. Each row gets CINSTTEMPLATENAME, CINSTRUMENTNAME
        /// and CTYPE from the header record with the same CINSTTEMPLATECODE, by a nested scan of
        /// all header records. In Excel mode the rows go to dGrid and are exported; otherwise each
        /// row's SCRIPNAME is filled from the instrument lookup and the rows are bound to the
        /// visible grid.
        /// </summary>
        private void _mClient_GetCTCLTemplateMasterGridCompleted(object sender, FenraTo.AddonProxy.GetCTCLTemplateMasterGridCompletedEventArgs e)
        {
            _mClient.GetCTCLTemplateMasterGridCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterGridCompletedEventArgs>(_mClient_GetCTCLTemplateMasterGridCompleted);
            IsLoading = false;
            if (DeCompressor.Execute<List<getCTCLTemplateMaster>>(e.Result, e.Error, out FetchGridRecords))
            {
                if (FetchGridRecords.Count > 0)
                {
                    _tblld = DeCompressor.Execute<List<getCTCLTemplateMaster>>(loListContainer[1].ListItem, "");
                    for (int i = 0; i < FetchGridRecords.Count; i++)
                    {
                        for (int j = 0; j < _CTCLTemplateMasterList.Count; j++)
                        {
                            // Example: a detail row with code T1 takes the name and type of the
                            // header record T1; rows with no matching header keep what the service
                            // sent.
                            if (FetchGridRecords[i].CINSTTEMPLATECODE == _CTCLTemplateMasterList[j].CINSTTEMPLATECODE)
                            {
                                FetchGridRecords[i].CINSTTEMPLATENAME = _CTCLTemplateMasterList[j].CINSTTEMPLATENAME;
                                FetchGridRecords[i].CINSTRUMENTNAME = _CTCLTemplateMasterList[j].CINSTRUMENTNAME;
                                FetchGridRecords[i].CTYPE = _CTCLTemplateMasterList[j].CTYPE;
                            }
                        }
                    }

                    // Excel export relies on CurrCRUDState still being "Excel" from the toolbar
                    // callback; any other mode binds the visible grid.
                    if (System.Convert.ToString(CurrCRUDState) == "Excel")
                    {
                        dGrid.ItemsSource = FetchGridRecords;

                        sRepHdr = "Instrument Template Details";
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(dGrid, "InstrumentTemplate", "InstrumentTemplate", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                        
                        // ExportDataGrid returns a message string; a blank one produces no dialog.
                        if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done");
                    }
                    else
                    {
                        // Clearing the source first makes the grid rebind when the same list type
                        // is assigned again.
                        grCtclTemplate.ItemsSource = null;
                        for (int j = 0; j < FetchGridRecords.Count; j++)
                        {
                            // The first lookup entry with an equal ISINCODE supplies SCRIPNAME;
                            // rows with no match keep their existing value.
                            _list = _lcInstrumentDet.Where(p => p.ISINCODE.Equals(FetchGridRecords[j].ISINCODE)).Select(p => p.SCRIPNAME).ToList();
                            if (_list.Count > 0) FetchGridRecords[j].SCRIPNAME = _list[0];
                        }
                        grCtclTemplate.ItemsSource = FetchGridRecords;
                    }
                }
                else
                {
                    grCtclTemplate.ItemsSource = null;
                }

                // Runs on every successful reply, including an empty one, to keep the Code column
                // second after the selection column.
                grCtclTemplate.Columns["Code"].VisibleIndex = 1;
            }
        }
        
        # endregion

        #region Events

        /// <summary>
        /// Checking the box locks the four OSOALLOWEDFOR columns and writes 0 into them on the
        /// focused row; unchecking reopens them, but only in insert or update mode. CommitEditing
        /// first pushes any pending cell edit so it is not lost when the values are overwritten.
        /// </summary>
        private void chkAddEditDelete_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            grCtclTemplate.View.CommitEditing();
            if ((bool)e.NewValue)
            {
                grCtclTemplate.Columns["OSOALLOWEDFORMBP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORMSP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORDBP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORDSP"].AllowEditing = DefaultBoolean.False;

                grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, grCtclTemplate.Columns["OSOALLOWEDFORMBP"], 0);
                grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, grCtclTemplate.Columns["OSOALLOWEDFORMSP"], 0);
                grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, grCtclTemplate.Columns["OSOALLOWEDFORDBP"], 0);
                grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, grCtclTemplate.Columns["OSOALLOWEDFORDSP"], 0);
                grCtclTemplate.RefreshData();
            }
            else
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    grCtclTemplate.Columns["OSOALLOWEDFORMBP"].AllowEditing = DefaultBoolean.True;
                    grCtclTemplate.Columns["OSOALLOWEDFORMSP"].AllowEditing = DefaultBoolean.True;
                    grCtclTemplate.Columns["OSOALLOWEDFORDBP"].AllowEditing = DefaultBoolean.True;
                    grCtclTemplate.Columns["OSOALLOWEDFORDSP"].AllowEditing = DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// Shows and opens the text cell's context menu only in insert or update mode, marking the
        /// event handled so the default menu does not appear; in other modes the menu is collapsed.
        /// </summary>
        private void PART_Editor_ContextMenuOpening(object sender, ContextMenuEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                (sender as TextEdit).ContextMenu.Visibility = Visibility.Visible;
                (sender as TextEdit).ContextMenu.IsOpen = true;
                e.Handled = true;
            }
            else (sender as TextEdit).ContextMenu.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Copies the current column's value from the selected row into every visible row whose
        /// NSELECT is 1. IsTypeval picks the written type: true for flag columns, written as int,
        /// false for percentages and limits, written as double, null for SubType and
        /// BUYORSELLALLOWED, written as string.
        /// </summary>
        private void MenuItem_Click(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grCtclTemplate.GetFocusedRow() != null)
                {
                    grCtclTemplate.View.CommitEditing();
                    strFieldName = grCtclTemplate.CurrentColumn.FieldName;
                    double dblVal = 0;
                    bool? IsTypeval = false;
                    strValue = string.Empty;
                    int lnval = 0;
                    switch (strFieldName)
                    {
                        case "MarginPercent":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).MarginPercent;
                            break;
                        case "DeliveryPercent":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).DeliveryPercent;
                            break;
                        case "SubType":
                            strValue = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).SubType;
                            IsTypeval = null;
                            break;
                        case "BUYORSELLALLOWED":
                            strValue = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).BUYORSELLALLOWED;
                            IsTypeval = null;
                            break;
                        case "FRESHPOSITIONINBUYALLOWED":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).FRESHPOSITIONINBUYALLOWED;
                            IsTypeval = true;
                            break;
                        case "OSOALLOWED":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWED;
                            IsTypeval = true;
                            break;
                        case "OSOALLOWEDFORMBP":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORMBP;
                            IsTypeval = true;
                            break;
                        case "OSOALLOWEDFORMSP":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORMSP;
                            IsTypeval = true;
                            break;
                        case "OSOALLOWEDFORDBP":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORDBP;
                            IsTypeval = true;
                            break;
                        case "OSOALLOWEDFORDSP":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORDSP;
                            IsTypeval = true;
                            break;
                        case "MAXORDERQTY":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).MAXORDERQTY;
                            break;
                        case "MAXORDERVALUE":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).MAXORDERVALUE;
                            break;
                        case "QTYLIMIT":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).QTYLIMIT;
                            break;
                        case "VALUELIMIT":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).VALUELIMIT;
                            break;
                        case "FRESHPOSITIONINSELLALLOWED":
                            dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).FRESHPOSITIONINSELLALLOWED;
                            IsTypeval = true;
                            break;
                    }
                    if (IsTypeval == true)
                    {
                        // Flag values are truncated to int, so 1.0 is written as 1.
                        lnval = (int)dblVal;
                        for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                        {
                            // Row handles 0 to VisibleRowCount-1 are used, so rows hidden by a
                            // filter are not changed; NSELECT must hold an int for the cast.
                            if ((int)grCtclTemplate.GetCellValue(i, "NSELECT") == 1)
                            {
                                grCtclTemplate.SetCellValue(i, strFieldName, lnval);
                            }
                        }
                    }
                    else if (IsTypeval == false)
                    {
                        for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                        {
                            if ((int)grCtclTemplate.GetCellValue(i, "NSELECT") == 1)
                            {
                                grCtclTemplate.SetCellValue(i, strFieldName, dblVal);
                            }
                        }
                    }
                    else
                    {
                        for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                        {
                            if ((int)grCtclTemplate.GetCellValue(i, "NSELECT") == 1)
                            {
                                grCtclTemplate.SetCellValue(i, strFieldName, strValue);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Removes every row marked with NSELECT 1 after a Yes confirmation. It walks the copy
        /// while removing from the live list, so removals do not shift the indices being walked;
        /// each marked copy row removes the first live row with the same ISINCODE that is still
        /// marked. Example: rows A (marked), B, C (marked) leave only B.
        /// </summary>
        private void Delete_Click(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                _lstInstruTempDet = grCtclTemplate.ItemsSource as List<getCTCLTemplateMaster>;
                _lstInstruTempDetCopy = ListHelper.copy<getCTCLTemplateMaster>(_lstInstruTempDet);
                _listSelect = (grCtclTemplate.ItemsSource as List<getCTCLTemplateMaster>).Where(p => p.NSELECT == 1).ToList();
                if (_listSelect.Count > 0)
                {
                    ErrorWindow.Result btn = MessageHelper.Show("Do you want to Delete all selected rows?", "Delete Row", MsgBoxBtnType.YesNo);
                    if (btn == ErrorWindow.Result.Yes)
                    {
                        int I;
                        for (int i = 0; i < _lstInstruTempDetCopy.Count; i++)
                        {
                            I = _lstInstruTempDetCopy[i].NSELECT;
                            if (I.Equals(1))
                            {
                                _lstInstruTempDet.Remove(_lstInstruTempDet.FirstOrDefault(x => x.ISINCODE == _lstInstruTempDetCopy[i].ISINCODE && x.NSELECT == 1));
                            }
                        }
                        // The plain List does not notify the grid, so the source is cleared and
                        // reassigned to show the removals.
                        grCtclTemplate.ItemsSource = null;
                        grCtclTemplate.ItemsSource = _lstInstruTempDet;
                    }
                }
                else MessageHelper.Show("Mark the Checkbox for Deletion.");
            }
        }
      
        /// <summary>
        /// Opens the template picker for the focused cell: requests every template into the picker,
        /// and records the column, the selected row's ISINCODE and its value, numeric columns in
        /// dblVal and SubType or BUYORSELLALLOWED in strVal. The request is sent only when the
        /// picker's apply button runs btnApply_Click.
        /// </summary>
        private void MultyTemp_Click(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grCtclTemplate.GetFocusedRow() != null)
                {
                    grCtclTemplate.View.CommitEditing();
                    objInstruTempMaster = new InstruTemplateMaster();
                    objInstruTempMaster.btnApply.Click += new System.Windows.RoutedEventHandler(btnApply_Click);
                    _mClient = ServiceFactory.CreateAddonServiceClient();
                    AllRecords = true;
                    _mClient.GetCTCLTemplateMasterRecordsCompleted += new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetTempMasterCompleted);
                    _mClient.GetCTCLTemplateMasterRecordsAsync(null, AllRecords, "Normal", "Normal");
                    updateInstruTempDetReq = null;
                    updateInstruTempDetReq = new InstruTempDetailsParams();
                    string strFieldName = grCtclTemplate.CurrentColumn.FieldName;
                    updateInstruTempDetReq.strFieldName = strFieldName;
                    updateInstruTempDetReq.strInstruId = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).ISINCODE;
                    switch (strFieldName)
                    {
                        case "MarginPercent":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).MarginPercent;
                            break;
                        case "DeliveryPercent":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).DeliveryPercent;
                            break;
                        case "SubType":
                            updateInstruTempDetReq.strVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).SubType;
                            break;
                        case "BUYORSELLALLOWED":
                            updateInstruTempDetReq.strVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).BUYORSELLALLOWED;
                            break;
                        case "FRESHPOSITIONINBUYALLOWED":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).FRESHPOSITIONINBUYALLOWED;
                            break;
                        case "OSOALLOWED":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWED;
                            break;
                        case "OSOALLOWEDFORMBP":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORMBP;
                            break;
                        case "OSOALLOWEDFORMSP":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORMSP;
                            break;
                        case "OSOALLOWEDFORDBP":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORDBP;
                            break;
                        case "OSOALLOWEDFORDSP":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).OSOALLOWEDFORDSP;
                            break;
                        case "MAXORDERQTY":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).MAXORDERQTY;
                            break;
                        case "MAXORDERVALUE":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).MAXORDERVALUE;
                            break;
                        case "QTYLIMIT":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).QTYLIMIT;
                            break;
                        case "VALUELIMIT":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).VALUELIMIT;
                            break;
                        case "FRESHPOSITIONINSELLALLOWED":
                            updateInstruTempDetReq.dblVal = (grCtclTemplate.SelectedItem as getCTCLTemplateMaster).FRESHPOSITIONINSELLALLOWED;
                            break;
                        

                    }
                }
                objInstruTempMaster.ShowDialog();
            }
        }

        /// <summary>
        /// Same menu rule as the text-cell handler, applied to numeric spin-edit cells.
        /// </summary>
        private void PART_Editor_ContextMenuOpening1(object sender, ContextMenuEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                (sender as SpinEdit).ContextMenu.Visibility = Visibility.Visible;
                (sender as SpinEdit).ContextMenu.IsOpen = true;
                e.Handled = true;
            }
            else (sender as SpinEdit).ContextMenu.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Opens the instrument search as a modal window. Before it opens, the rows last merged or
        /// taken at edit start are kept in _ListBackUp when the grid has a source, so obj_Closed
        /// can append them to the new picks instead of losing them.
        /// </summary>
        private void btnRefresh_Click(object sender, RoutedEventArgs e)
        {
            dxWindow = new BaseDXWindow();
            obj = new InstrumentTemplateSearch();
            dxWindow.Content = obj.biPrintPropertiesView;
            dxWindow.Title = "Instrument Template Search";
            if (grCtclTemplate.ItemsSource != null)
            {
                _ListBackUp = _listItemsSource;
            }
            else _ListBackUp = null;
            dxWindow.Closed += new EventHandler(obj_Closed);
            dxWindow.ShowDialog();
        }
        
        /// <summary>
        /// Builds the new grid source when the search window closes: rows ticked in the search get
        /// SubType "BOTH" and BUYORSELLALLOWED "Y", kept rows are appended after them, every
        /// NSELECT is reset to 0 and editing is enabled. Example: two picks and three kept rows
        /// give five rows, picks first. Repeated ISINCODEs are not merged here; SaveClick rejects
        /// them.
        /// </summary>
        public void obj_Closed(object sender, EventArgs e)
        {
            if (obj.grCtcl.ItemsSource != null)
            {
                _listTemp = obj.grCtcl.ItemsSource as List<getCTCLTemplateMaster>;
                _listItemsSource = _listTemp.Where(p => p.isSelected == true).ToList();
                foreach (getCTCLTemplateMaster item in _listItemsSource)
                {
                    // itemNew is the same object as item, so the defaults are written into the
                    // search window's rows themselves.
                    var itemNew = item;
                    itemNew.SubType = "BOTH";
                    itemNew.BUYORSELLALLOWED = "Y";
                }
                if (_ListBackUp != null && _ListBackUp.Count > 0)
                {
                    foreach (getCTCLTemplateMaster item in _ListBackUp)
                    {
                        var itemNew = item;
                        _listItemsSource.Add(itemNew);
                    }
                }
                _listItemsSource.ForEach(p => p.NSELECT = 0);
                grCtclTemplate.ItemsSource = _listItemsSource;
                AllowEditing(true);
            }
        }

        /// <summary>
        /// Keeps the header checkbox so Dispose can detach its handlers.
        /// </summary>
        private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
        {
            chkSelectAll = (CheckBox)sender;
        }

        /// <summary>
        /// Clears NSELECT on every visible row; failures are only logged.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                {
                    grCtclTemplate.SetCellValue(i, "NSELECT", 0);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets NSELECT to 1 on every visible row; failures are only logged.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                {
                    grCtclTemplate.SetCellValue(i, "NSELECT", 1);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// In insert or update mode, clicking a header spreads the first visible row's value. For
        /// NSELECT every visible row takes it; for MarginPercent and DeliveryPercent marked rows
        /// take it and unmarked rows get 0; for SubType marked rows take it and unmarked rows get
        /// "BOTH". Example: first row margin 20 and marked, row 2 marked, row 3 unmarked gives 20,
        /// 20, 0.
        /// </summary>
        private void gcCTCLTemplate_ColumnHeaderClick(object sender, ColumnHeaderClickEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                FieldName = e.Column.FieldName;
                if (FieldName.Equals("NSELECT"))
                {
                    // An empty grid yields null here, so the method returns before the int cast.
                    if (grCtclTemplate.GetCellValue(0, FieldName) == null) return;
                    int val = (int)grCtclTemplate.GetCellValue(0, FieldName);
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        grCtclTemplate.SetCellValue(i, FieldName, val);
                    }
                }
                else if (FieldName.Equals("MarginPercent"))
                {
                    double val = (double)grCtclTemplate.GetCellValue(0, FieldName);
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        if (((int)grCtclTemplate.GetCellValue(i, "NSELECT")).Equals(1))
                        grCtclTemplate.SetCellValue(i, FieldName, val);
                        else grCtclTemplate.SetCellValue(i, FieldName, 0);
                    }
                }
                else if (FieldName.Equals("DeliveryPercent"))
                {
                    double val = (double)grCtclTemplate.GetCellValue(0, FieldName);
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        if (((int)grCtclTemplate.GetCellValue(i, "NSELECT")).Equals(1))
                            grCtclTemplate.SetCellValue(i, FieldName, val);
                        else grCtclTemplate.SetCellValue(i, FieldName, 0);
                    }
                }
                else if (FieldName.Equals("SubType"))
                {
                    value = (string)grCtclTemplate.GetCellValue(0, FieldName);
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        if (((int)grCtclTemplate.GetCellValue(i, "NSELECT")).Equals(1))
                            grCtclTemplate.SetCellValue(i, FieldName, value);
                        else grCtclTemplate.SetCellValue(i, FieldName, "BOTH");
                    }
                }
            }
        }

        /// <summary>
        /// Grid-menu twin of Delete_Click with the same confirm-and-remove logic, so changes to one
        /// should be mirrored in the other.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                _lstInstruTempDet = grCtclTemplate.ItemsSource as List<getCTCLTemplateMaster>;
                _lstInstruTempDetCopy = ListHelper.copy<getCTCLTemplateMaster>(_lstInstruTempDet);
                _listSelect = (grCtclTemplate.ItemsSource as List<getCTCLTemplateMaster>).Where(p => p.NSELECT == 1).ToList();
                if (_listSelect.Count > 0)
                {
                    ErrorWindow.Result btn = MessageHelper.Show("Do you want to Delete all selected rows?", "Delete Row", MsgBoxBtnType.YesNo);
                    if (btn == ErrorWindow.Result.Yes)
                    {
                        int I;
                        for (int i = 0; i < _lstInstruTempDetCopy.Count; i++)
                        {
                            I = _lstInstruTempDetCopy[i].NSELECT;
                            if (I.Equals(1))
                            {
                                _lstInstruTempDet.Remove(_lstInstruTempDet.FirstOrDefault(x => x.ISINCODE == _lstInstruTempDetCopy[i].ISINCODE && x.NSELECT == 1));
                            }
                        }
                        grCtclTemplate.ItemsSource = null;
                        grCtclTemplate.ItemsSource = _lstInstruTempDet;
                    }
                }
                else MessageHelper.Show("Mark the Checkbox for Deletion.");
            }
        }

        /// <summary>
        /// Reacts to a finished cell edit on the focused row. A new ISINCODE fills SCRIPNAME from
        /// the instrument lookup when a match exists. DeliveryPercent, MarginPercent and NSELECT
        /// are kept between 0 and 100: an outside value shows a message and is reset to 0.
        /// </summary>
        private void grvwCtcl_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            int nVal;

            FieldName = e.Column.FieldName;
            if (FieldName == "ISINCODE")
            {
                lcISINCODE = (grCtclTemplate.GetCellValue(grCtclTemplate.View.FocusedRowHandle, grCtclTemplate.Columns["ISINCODE"])).ToString();
                _list = _lcInstrumentDet.Where(p => p.ISINCODE.Equals(lcISINCODE)).Select(p => p.SCRIPNAME).ToList();
                if (_list.Count > 0) grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, grCtclTemplate.Columns["SCRIPNAME"], Convert.ToString(_list[0]));
            }
            else if (FieldName.Equals("DeliveryPercent") || FieldName.Equals("MarginPercent") || FieldName.Equals("NSELECT"))
            {
                // Convert.ToInt32 rounds, so 100.4 becomes 100 and is accepted while 100.6 becomes
                // 101 and is reset to 0.
                nVal = Convert.ToInt32(grCtclTemplate.GetCellValue(grCtclTemplate.View.FocusedRowHandle, FieldName));
                if (nVal > 100)
                {
                    MessageHelper.Show("Margin Percent cannot be greater than 100.");
                    grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, FieldName, 0);
                }
                else if (nVal < 0)
                {
                    MessageHelper.Show("Margin Percent cannot be less than 0.");
                    grCtclTemplate.SetCellValue(grCtclTemplate.View.FocusedRowHandle, FieldName, 0);
                }
            }
        }

        /// <summary>
        /// Prepares a blank template for entry: clears and unlocks the header, rebinds the subtype
        /// editor, locks the pager, opens the grid columns and enables instrument search. Runs from
        /// the crud add callback and again after every successful insert.
        /// </summary>
        private void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            ClearControls();
            EnabledControls(true);
            GridAddEditFunctionality();
            myPager.IsEnabled = false;
            AllowEditing(true);
            btnRefresh.IsEnabled = true;
            this.Dispatcher.BeginInvoke(() => { txtTemplateCode.Focus(); });
            // Column 0 is made visible for row selection during entry.
            grCtclTemplate.Columns[0].Visible = true;
        }

        /// <summary>
        /// True when Tab is pressed on a visible column of any row except the last visible one.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 &&
                view.DataControl.CurrentColumn.Visible &&
                e.Key == Key.Tab;
        }

        /// <summary>
        /// True only when Tab is pressed on the last visible column of the last visible row; false
        /// when no column is current.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (view.DataControl.CurrentColumn == null)
                return false;
            return view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
                view.DataControl.CurrentColumn.Visible &&
                view.DataControl.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 &&
                e.Key == Key.Tab;
        }

        /// <summary>
        /// Upload failure: detaches itself, restores the crud state of the current mode, re-enables
        /// the fields that mode allows, cancels the transaction and shows the uploader's message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            if (CurrCRUDState == "Inserted") { crud.CurrFormState = FormStates.Add; EnabledControls(true); }
            else if (CurrCRUDState == "Updated") { crud.CurrFormState = FormStates.Edited; txtTemplateName.IsEnabled = ccboType.IsEnabled = true; }
            crud.CancelTransaction();
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// The upload succeeded, so the save service can now read the file; errors from starting
        /// that call are only logged.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                FileUploaded();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the grid context menu in insert or update mode. Delete is always offered; "Apply
        /// to all selected" and "Assign value to multiple templates" are added only for the fifteen
        /// value columns handled by the apply switches. Pending edits are committed first so the
        /// menu actions read current values.
        /// </summary>
        private void gcCTCLTemplate_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                grCtclTemplate.View.CommitEditing();
                biDelete = new BarButtonItem() { Content = "Delete", Name = "bbiDelete" };
                biDelete.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                e.Customizations.Add(biDelete);

                if (e.MenuInfo.Column.FieldName.Equals("MarginPercent") || e.MenuInfo.Column.FieldName.Equals("DeliveryPercent") || e.MenuInfo.Column.FieldName.Equals("SubType") || e.MenuInfo.Column.FieldName.Equals("BUYORSELLALLOWED") || e.MenuInfo.Column.FieldName.Equals("FRESHPOSITIONINBUYALLOWED") ||
                    e.MenuInfo.Column.FieldName.Equals("OSOALLOWED") || e.MenuInfo.Column.FieldName.Equals("OSOALLOWEDFORMBP") || e.MenuInfo.Column.FieldName.Equals("OSOALLOWEDFORMSP") || e.MenuInfo.Column.FieldName.Equals("OSOALLOWEDFORDBP") || e.MenuInfo.Column.FieldName.Equals("OSOALLOWEDFORDSP") || 
                    e.MenuInfo.Column.FieldName.Equals("MAXORDERQTY") || e.MenuInfo.Column.FieldName.Equals("MAXORDERVALUE") || e.MenuInfo.Column.FieldName.Equals("QTYLIMIT") || e.MenuInfo.Column.FieldName.Equals("VALUELIMIT") || e.MenuInfo.Column.FieldName.Equals("FRESHPOSITIONINSELLALLOWED"))
                {
                    bi = new BarButtonItem() { Content = "Apply to all selected", Name = "bbiApplyValue" };
                    bi.ItemClick += new ItemClickEventHandler(ApplyCellValue_ItemClick);
                    e.Customizations.Add(bi);
                    biDeleteMulti = new BarButtonItem() { Content = "Assign value to multiple templates", Name = "bbiDeleteMulti" };
                    biDeleteMulti.ItemClick += new ItemClickEventHandler(ApplyToMultipleTemplates);
                    e.Customizations.Add(biDeleteMulti);
                }
            }
        }

        /// <summary>
        /// Menu version of MenuItem_Click: the source value comes from the row under the
        /// right-clicked cell, read from the grid menu's MenuInfo, rather than from the selected
        /// row. Types follow the same IsTypeval rule, and only visible rows with NSELECT 1 change.
        /// </summary>
        private void ApplyCellValue_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo info = ((GridViewBase)this.gcCTCLTemplate).GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
            {
                strFieldName = info.Column.FieldName;
                double dblVal = 0;
                bool? IsTypeval = false;
                strValue = string.Empty;
                int lnval = 0;
                switch (strFieldName)
                {
                    case "MarginPercent":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).MarginPercent;
                        break;
                    case "DeliveryPercent":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).DeliveryPercent;
                        break;
                    case "SubType":
                        strValue = (info.Row.Row as getCTCLTemplateMaster).SubType;
                        IsTypeval = null;
                        break;
                    case "BUYORSELLALLOWED":
                        strValue = (info.Row.Row as getCTCLTemplateMaster).BUYORSELLALLOWED;
                        IsTypeval = null;
                        break;
                    case "FRESHPOSITIONINBUYALLOWED":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).FRESHPOSITIONINBUYALLOWED;
                        IsTypeval = true;
                        break;
                    case "OSOALLOWED":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWED;
                        IsTypeval = true;
                        break;
                    case "OSOALLOWEDFORMBP":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORMBP;
                        IsTypeval = true;
                        break;
                    case "OSOALLOWEDFORMSP":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORMSP;
                        IsTypeval = true;
                        break;
                    case "OSOALLOWEDFORDBP":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORDBP;
                        IsTypeval = true;
                        break;
                    case "OSOALLOWEDFORDSP":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORDSP;
                        IsTypeval = true;
                        break;
                    case "MAXORDERQTY":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).MAXORDERQTY;
                        break;
                    case "MAXORDERVALUE":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).MAXORDERVALUE;
                        break;
                    case "QTYLIMIT":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).QTYLIMIT;
                        break;
                    case "VALUELIMIT":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).VALUELIMIT;
                        break;
                    case "FRESHPOSITIONINSELLALLOWED":
                        dblVal = (info.Row.Row as getCTCLTemplateMaster).FRESHPOSITIONINSELLALLOWED;
                        IsTypeval = true;
                        break;
                }
                if (IsTypeval == true)
                {
                    // Flag columns are written as int, so a value of 1.0 becomes 1.
                    lnval = (int)dblVal;
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        if ((int)grCtclTemplate.GetCellValue(i, "NSELECT") == 1)
                        {
                            grCtclTemplate.SetCellValue(i, strFieldName, lnval);
                        }
                    }
                }
                else if (IsTypeval == false)
                {
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        if ((int)grCtclTemplate.GetCellValue(i, "NSELECT") == 1)
                        {
                            grCtclTemplate.SetCellValue(i, strFieldName, dblVal);
                        }
                    }
                }
                else
                {
                    for (int i = 0; i < grCtclTemplate.VisibleRowCount; i++)
                    {
                        if ((int)grCtclTemplate.GetCellValue(i, "NSELECT") == 1)
                        {
                            grCtclTemplate.SetCellValue(i, strFieldName, strValue);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Menu version of MultyTemp_Click: opens the template picker and fills the update request
        /// from the right-clicked cell's column, row ISINCODE and value.
        /// </summary>
        private void ApplyToMultipleTemplates(object sender, ItemClickEventArgs e)
        {
            objInstruTempMaster = new InstruTemplateMaster();
            objInstruTempMaster.btnApply.Click += new System.Windows.RoutedEventHandler(btnApply_Click);
            _mClient = ServiceFactory.CreateAddonServiceClient();
            AllRecords = true;
            _mClient.GetCTCLTemplateMasterRecordsCompleted += new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetTempMasterCompleted);
            _mClient.GetCTCLTemplateMasterRecordsAsync(null, AllRecords, "Normal", "Normal");
            updateInstruTempDetReq = null;
            updateInstruTempDetReq = new InstruTempDetailsParams();
            GridCellMenuInfo info = ((GridViewBase)this.gcCTCLTemplate).GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
            {
                strFieldName = info.Column.FieldName;
                updateInstruTempDetReq.strFieldName = strFieldName;
                updateInstruTempDetReq.strInstruId = (info.Row.Row as getCTCLTemplateMaster).ISINCODE;
                switch (strFieldName)
                {
                    case "MarginPercent":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).MarginPercent;
                        break;
                    case "DeliveryPercent":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).DeliveryPercent;
                        break;
                    case "SubType":
                        updateInstruTempDetReq.strVal = (info.Row.Row as getCTCLTemplateMaster).SubType;
                        break;
                    case "BUYORSELLALLOWED":
                        updateInstruTempDetReq.strVal = (info.Row.Row as getCTCLTemplateMaster).BUYORSELLALLOWED;
                        break;
                    case "FRESHPOSITIONINBUYALLOWED":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).FRESHPOSITIONINBUYALLOWED;
                        break;
                    case "OSOALLOWED":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWED;
                        break;
                    case "OSOALLOWEDFORMBP":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORMBP;
                        break;
                    case "OSOALLOWEDFORMSP":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORMSP;
                        break;
                    case "OSOALLOWEDFORDBP":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORDBP;
                        break;
                    case "OSOALLOWEDFORDSP":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).OSOALLOWEDFORDSP;
                        break;
                    case "MAXORDERQTY":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).MAXORDERQTY;
                        break;
                    case "MAXORDERVALUE":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).MAXORDERVALUE;
                        break;
                    case "QTYLIMIT":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).QTYLIMIT;
                        break;
                    case "VALUELIMIT":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).VALUELIMIT;
                        break;
                    case "FRESHPOSITIONINSELLALLOWED":
                        updateInstruTempDetReq.dblVal = (info.Row.Row as getCTCLTemplateMaster).FRESHPOSITIONINSELLALLOWED;
                        break;

                }
            }
            objInstruTempMaster.ShowDialog();
        }

        /// <summary>
        /// Joins the codes of the picker rows with NSELECT 1 into a comma list, for example T1 and
        /// T3 give "T1,T3", and sends it with the captured field value on a new client. No picked
        /// rows send an empty list; a picker grid without a list returns before any call.
        /// </summary>
        private void btnApply_Click(object sender, RoutedEventArgs e)
        {
            lstTempMaster = objInstruTempMaster.grdTemplateMaster.ItemsSource as List<getCTCLTemplateMaster>;
            if (lstTempMaster == null) return;
            strTempList = new System.Text.StringBuilder();
            foreach (var item in lstTempMaster)
            {
                if (item.NSELECT == 1)
                {
                    if (strTempList.Length > 0)
                    {
                        strTempList.Append(",");
                    }
                    strTempList.Append(item.CINSTTEMPLATECODE);
                }
            }
            updateInstruTempDetReq.strTempList = strTempList.ToString();
            _mClient = ServiceFactory.CreateAddonServiceClient();
            _mClient.UpdateInstruTempDetailsCompleted += new EventHandler<FenraTo.AddonProxy.UpdateInstruTempDetailsCompletedEventArgs>(_mClient_UpdateInstruTempDetailsCompleted);
            _mClient.UpdateInstruTempDetailsAsync(updateInstruTempDetReq);
        }

        #endregion

        #region Function Declaration

        /// <summary>
        /// Paging switches to "Navigate" and loads the record at the new one-based position.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            CurrCRUDState = "Navigate";
            CurrentRecordNumber = e.NewValue;
            FetchingRecord(CurrentRecordNumber);
        }

        /// <summary>
        /// Passes 0, which the handler does not read; it uses the browse grid's focused row.
        /// </summary>
        void _mbrowseBox_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            _mbrowseBox_GridDoubleClickHandler(0);
        }

        #endregion

        #region Basic Grid Event Functions

        /// <summary>
        /// Creates a fresh browse window, configures its columns, and requests all records with
        /// "Browse" as user state so the records completion fills and opens it.
        /// </summary>
        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            try
            {                
                _mbrowseBox = new MyBrowseWindow();
                _mbrowseBox.GridRowDoubleClicked += _mbrowseBox_GridRowDoubleClicked;                
                CreateBrowseWindow();
                _mbrowseBox.GenerateGridColumns();
                _mbrowseBox.GridView.ShowGroupPanel = _mbrowseBox.KeepPosition = false;
                FillRecords("Browse");                
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Saves only in insert or update mode. A blank template code cancels the crud transaction;
        /// otherwise the header is locked before the upload. Deletes reach SaveClick through
        /// DeleteRecord instead.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    if(Validations())
                    {
                        EnabledControls(false);
                        SaveClick();
                    }
                    else
                    {
                        crud.CancelTransaction();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts an edit of the loaded template: the code stays locked while name and type open,
        /// the grid columns and selection column open and the pager is locked. An empty instrument
        /// lookup stops with a message before the search button and subtype editor are set up.
        /// </summary>
        private void EditClick()
        {
            try
            {
                _listItemsSource = grCtclTemplate.ItemsSource as List<getCTCLTemplateMaster>;
                if (_CTCLTemplateMasterList.Count > 0)
                {
                    EnabledControls(false);
                    txtTemplateName.IsEnabled = ccboType.IsEnabled = true;
                    AllowEditing(true);
                    myPager.IsEnabled = false;
                    grCtclTemplate.Columns["NSELECT"].Visible = true;
                    if (_lcInstrumentDet.Count > 0)
                    {
                        btnRefresh.IsEnabled = true;
                        SubTypeCombo.ItemsSource = _listSubtype;
                        SubTypeCombo.DisplayMember = "SubType";
                        SubTypeCombo.ValueMember = "SubType";
                        grCtclTemplate.Columns[5].EditSettings = SubTypeCombo;
                    }
                    else
                    {
                        MessageHelper.Show("Instrument Details not Defined");
                        return;
                    }
                    myPager.IsEnabled = false;
                }
                else MessageHelper.Show("No record to Edit.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rejects a template code that is empty or only whitespace, showing the message against
        /// the code box.
        /// </summary>
        private bool Validations()
        {
            if (string.IsNullOrEmpty(txtTemplateCode.Text.Trim()))
            {
                MessageHelper.Show("Template Code cannot be Left Blank", "CTCL Template Master Creation", txtTemplateCode);
                return false;
            }
            else return true;
        }

        /// <summary>
        /// Sends the grid rows for insert or update. Pending edits are committed and the filter
        /// cleared, and repeated ISINCODEs stop the save. The rows are compressed and uploaded as a
        /// file named with a new Guid; the uploader's events continue the save. A delete skips the
        /// upload and calls the save service directly. An exception restores the crud state of the
        /// mode and cancels the transaction.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                IsLoading = true;
                grCtclTemplate.View.CommitEditing();
                _listItem = grCtclTemplate.ItemsSource as List<Model.getCTCLTemplateMaster>;
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    if (_listItem != null && _listItem.Count > 0)
                    {
                        grCtclTemplate.FilterString = string.Empty;
                        int nCount1 = _listItem.Count;
                        // Counts distinct ISINCODE keys; example: codes A, B, A, C give 3 keys for
                        // 4 rows, so the save is rejected as a duplicate.
                        int nCount2 = (from p in _listItem group p by new { p.ISINCODE } into grpclient select grpclient.Key).Count();
                        if (nCount1 != nCount2)
                        {
                            MessageHelper.Show("Duplicate ISIN Code.");
                            IsLoading = false;
                            return;
                        }
                        byte[] btArr = DeCompressor.ExecuteCompressInByte<List<getCTCLTemplateMaster>>(_listItem);
                        fileName = "IntrumentTemplate" + Guid.NewGuid().ToString() + ".txt";
                        objUploader = new Uploader(fileName, btArr);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                    else
                    {
                        MessageHelper.Show("Please Insert data into Grid.");
                        crud.CancelTransaction();
                        IsLoading = false;
                        return;
                    }
                }
                else if (CurrCRUDState == "Deleted")
                {
                    FileUploaded();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                if (CurrCRUDState == "Inserted") crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated") crud.CurrFormState = FormStates.Edited;
                else if (CurrCRUDState == "Deleted") crud.CurrFormState = FormStates.Deleted;
                crud.CancelTransaction();

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Calls the save service with the uploaded file name, the header joined by "|" (code,
        /// name, type, for example "T1|Name|Type") and the mode string, which the save completion
        /// later reads again.
        /// </summary>
        private void FileUploaded()
        {
            string strSecDet = txtTemplateCode.Text + "|" + txtTemplateName.Text + "|" + ccboType.Text;
            _mClient = ServiceFactory.CreateAddonServiceClient();
            _mClient.getCTCLTemplateMasterSaveCompleted += new EventHandler<FenraTo.AddonProxy.getCTCLTemplateMasterSaveCompletedEventArgs>(_mClient_getCTCLTemplateMasterSaveCompleted);
            _mClient.getCTCLTemplateMasterSaveAsync(fileName, strSecDet, CurrCRUDState);
        }

        /// <summary>
        /// Rebinds the subtype editor from container index 1 before entry; with an empty instrument
        /// lookup it only shows a message, leaving the editor as it was.
        /// </summary>
        private void GridAddEditFunctionality()
        {
            try
            {
                if (_lcInstrumentDet.Count > 0)
                {
                    _listSubtype = DeCompressor.Execute<List<getCTCLTemplateMaster>>(loListContainer[1].ListItem, "");
                    SubTypeCombo.ItemsSource = _listSubtype;
                    SubTypeCombo.DisplayMember = "SubType";
                    SubTypeCombo.ValueMember = "SubType";
                    grCtclTemplate.Columns[5].EditSettings = SubTypeCombo;
                }
                else
                {
                    MessageHelper.Show("Instrument Details not Defined");
                    return;
                }
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the browse window's focused row into the form: its NNROWNO becomes the pager
        /// position, the header is bound to it, the mode is cleared, the first tab is selected and
        /// its detail rows are requested. A missing focused row just clears the loading flag.
        /// </summary>
        private void _mbrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            IsLoading = true;
            getCTCLTemplateMaster _recordno = (getCTCLTemplateMaster)_mbrowseBox.GridControl.GetFocusedRow();            
            if (_recordno != null)
            {
                CurrentRecordNumber = _recordno.NNROWNO;
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = System.Convert.ToString(CurrentRecordNumber);
                LayoutRoot.DataContext = _recordno;
                CurrCRUDState = string.Empty;
                this.SelectedTabIndex = 0;
                FillGridData(null, _recordno.CINSTTEMPLATECODE);
            }
            else
            {
                IsLoading = false;
            }
        }

        /// <summary>
        /// Requests detail rows on a new client; the completion merges and binds them or exports
        /// them in Excel mode. Only errors thrown while sending are caught here.
        /// </summary>
        private void FillGridData(int? InstTempID, string InstTempCode)
        {
            try
            {
                _mClient = ServiceFactory.CreateAddonServiceClient();
                _mClient.GetCTCLTemplateMasterGridCompleted += new EventHandler<GetCTCLTemplateMasterGridCompletedEventArgs>(_mClient_GetCTCLTemplateMasterGridCompleted);
                _mClient.GetCTCLTemplateMasterGridAsync(InstTempID, InstTempCode);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Requests header records with cCalledFor both as the mode argument and as user state, so
        /// the completion can branch on it. "Normal" asks for one record, "Browse" and "Excel" for
        /// all. The header and grid are locked before the request in every case.
        /// </summary>
        private void FillRecords(string cCalledFor)
        {
            try
            {
                IsLoading = true;
                lcSql = string.Empty;
                if (cCalledFor == "Normal")
                {
                    IsLoading = true;
                    AllRecords = false;
                }
                else if (cCalledFor == "Browse" || cCalledFor == "Excel")
                    AllRecords = true;
                EnabledControls(false);
                AllowEditing(false);
                _mClient = ServiceFactory.CreateAddonServiceClient();
                _mClient.GetCTCLTemplateMasterRecordsCompleted += new EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetCTCLTemplateMasterRecordsCompleted);
                _mClient.GetCTCLTemplateMasterRecordsAsync(null, AllRecords, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the record at nRecordNo and then its detail rows. The handler is a lambda attached
        /// to a fresh client, so it stays with that client; on failure only the loading flag is
        /// cleared, and an empty result leaves the form as it was.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnabledControls(false);
                IsLoading = true;
                _mClient = ServiceFactory.CreateAddonServiceClient();
                _mClient.GetCTCLTemplateMasterRecordsCompleted += (src, e) =>
                {
                    _mClient.GetCTCLTemplateMasterRecordsCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>((src1, e1) => { });
                    FetchRecords = null;
                    if (DeCompressor.Execute<List<getCTCLTemplateMaster>>(e.Result, e.Error, out FetchRecords))
                    {
                        if (FetchRecords.Count > 0)
                        {
                            LayoutRoot.DataContext = FetchRecords[0];
                            string strInstTempCode = FetchRecords[0].CINSTTEMPLATECODE;
                            FillGridData(null, strInstTempCode);
                        }
                    }
                    else
                    {
                        IsLoading = false;
                    }
                };
                _mClient.GetCTCLTemplateMasterRecordsAsync(nRecordNo, false, "Normal", "Normal");
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }

        }

        #endregion

        #region Event Handler

        /// <summary>
        /// Connects the crud toolbar. Add, Edit, Delete, Excel and Browse set CurrCRUDState before
        /// delegating, so every later handler sees the mode; each callback returns true. Cancel
        /// reloads the first record, locks the header and grid selection, and re-enables Add, Edit
        /// and Browse.
        /// </summary>
        private void CrudCall()
        {
            try
            {
                _CurrCRUDControl = crud;
                crud.AddFunc = () =>
                                {
                                    CurrCRUDState = "Inserted";
                                    btnBasic_AddClick(null, null);
                                    return true;
                                };
                crud.EditFunc = () =>
                {
                    CurrCRUDState = "Updated";
                    EditClick();
                    return true;
                };
                crud.DeleteFunc = () =>
                {
                    CurrCRUDState = "Deleted";
                    DeleteRecord();
                    return true;
                };
                crud.SaveFunc = () =>
                {
                    btnBasic_SaveClick(null, null);
                    return true;
                };
                crud.ExcelFunc = () =>
                {
                    CurrCRUDState = "Excel";
                    btnBasic_ExcelClick();
                    return true;
                };
                crud.BrowseFunc = () =>
                {
                    CurrCRUDState = "Browse";
                    btnBasic_BrowseClick(null, null);
                    return true;
                };
                crud.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };
                crud.CancelFunc = () =>
                {
                    FillRecords("Normal");                    
                    EnabledControls(false);
                    CurrentRecordNumber = myPager._CurrRec = 1;
                    btnRefresh.IsEnabled = false;
                    myPager.IsEnabled = true;
                    crud.SetEnable(AppControls.ButtonType.Add, true);
                    crud.SetEnable(AppControls.ButtonType.Edit, true);
                    crud.SetEnable(AppControls.ButtonType.Browse, true);
                    grCtclTemplate.Columns["NSELECT"].Visible = false;
                    return true;
                };
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Requests the buy/sell list for the grid combo editor; its completion binds it and clears
        /// the loading flag.
        /// </summary>
        private void FillBuyOrSell()
        {
            IsLoading = true;
            _mClient = ServiceFactory.CreateAddonServiceClient();
            _mClient.fillBuySellCompleted += new EventHandler<FenraTo.AddonProxy.fillBuySellCompletedEventArgs>(_mClient_fillBuySellCompleted);
            _mClient.fillBuySellAsync();
        }
        
        #endregion
        
        #region Shortcut Function

        /// <summary>
        /// Only raises the flag that shows the shortcut help.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with one row per toolbar action; only Add, Edit and Delete
        /// carry a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "INSTRUMENTTEMPLATEADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "INSTRUMENTTEMPLATEEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "INSTRUMENTTEMPLATEDELETE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region Function

        /// <summary>
        /// Opens or locks the value columns: indexes 3, 4 and 5 by position and the rest by field
        /// name. The selection column is not touched, and AllowEditing(true) also reopens the four
        /// OSOALLOWEDFOR columns that the checkbox handler may have locked.
        /// </summary>
        private void AllowEditing(bool Status)
        {
            if (Status)
            {
                grCtclTemplate.Columns[3].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns[4].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns[5].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["BUYORSELLALLOWED"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["FRESHPOSITIONINBUYALLOWED"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["OSOALLOWED"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["OSOALLOWEDFORMBP"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["OSOALLOWEDFORMSP"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["OSOALLOWEDFORDBP"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["OSOALLOWEDFORDSP"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["MAXORDERQTY"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["MAXORDERVALUE"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["QTYLIMIT"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["VALUELIMIT"].AllowEditing = DefaultBoolean.True;
                grCtclTemplate.Columns["FRESHPOSITIONINSELLALLOWED"].AllowEditing = DefaultBoolean.True;
            }
            else
            {
                grCtclTemplate.Columns[3].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns[4].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns[5].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["BUYORSELLALLOWED"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["FRESHPOSITIONINBUYALLOWED"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWED"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORMBP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORMSP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORDBP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["OSOALLOWEDFORDSP"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["MAXORDERQTY"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["MAXORDERVALUE"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["QTYLIMIT"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["VALUELIMIT"].AllowEditing = DefaultBoolean.False;
                grCtclTemplate.Columns["FRESHPOSITIONINSELLALLOWED"].AllowEditing = DefaultBoolean.False;
            }
        }

        /// <summary>
        /// A delete needs a loaded record; SaveClick then sees "Deleted" and calls the save service
        /// without an upload.
        /// </summary>
        private void DeleteRecord()
        {
            if (_CTCLTemplateMasterList.Count > 0) SaveClick();
            else MessageHelper.Show("No record to delete.");
        }

        /// <summary>
        /// Locks or unlocks the three header fields together.
        /// </summary>
        private void EnabledControls(bool cStatus)
        {
            ccboType.IsEnabled = txtTemplateName.IsEnabled = txtTemplateCode.IsEnabled = cStatus;
        }

        /// <summary>
        /// Clears the header text and unbinds the grid, leaving the previous row lists in their
        /// fields.
        /// </summary>
        private void ClearControls()
        {
            txtTemplateCode.Text = txtTemplateName.Text = string.Empty;
            grCtclTemplate.ItemsSource = null;
        }

        private bool Validation()
        {
            if (IsinCodeCheck == 1)
            {
                IsinCodeCheck = 0; MessageHelper.Show("ISIN Code cannot be left Empty.");
                return false;
            }
            else if (DuplicateISINCheck == 1)
            {
                DuplicateISINCheck = 0; MessageHelper.Show("Duplicate ISIN Code.");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sets up the three browse columns; every array must list code, name and type in the same
        /// order.
        /// </summary>
        private void CreateBrowseWindow()
        {
            try
            {
                _mbrowseBox.SearchTitle = "Instrument Template Master";
                _mbrowseBox.SetFieldName(new string[] { "CINSTTEMPLATECODE", "CINSTTEMPLATENAME", "CTYPE" });
                _mbrowseBox.SetFieldHeader(new string[] { "Template Code", "Template Name", "Type" });
                _mbrowseBox.SetDataType(new string[] { "C", "C", "N", });
                _mbrowseBox.SetColumnVisible(new string[] { "Y", "Y", "Y" });
                _mbrowseBox.SetColumnSummary(new string[] { "N", "N", "N" });
                _mbrowseBox.SetColumnWidth(new string[] { "120", "140", "120" });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the eighteen export columns of dGrid; every pipe list holds eighteen entries
        /// matched by position, so a column added to one list must be added at the same place in
        /// all six.
        /// </summary>
        private void GridExcelColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();

                lcFieldHeader = "Template Code|Template Name|Type|Instrument ID|Scrip Name|Margin Percent|Delivery Percent|Sub Type|Exchange|Segment|Instrument Type|Instrument Symbol|Instrument Series|Expiry Date|Strike Price|Option Type|Exchange ID|Segment ID";
                lnColumnWidth = "100|150|100|100|200|100|100|100|80|100|100|100|100|100|100|100|50|50";
                lcDataType = "C|C|C|C|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "CINSTTEMPLATECODE|CINSTTEMPLATENAME|CTYPE|ISINCODE|InstrumentName|MarginPercent|DeliveryPercent|SubType|Exchange|SegmentName|InstrumentType|Symbol|Series|ExpiryDate|StrikePrice|OptionType|ExchangeID|SegmentID";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, dGrid, "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Records the option history on its own client, builds the export columns and requests all
        /// records with "Excel", which leads to the export in the grid completion.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            _mClient = ServiceFactory.CreateAddonServiceClient();
            _mClient.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_mClient_OptionHistoryCompleted);
            _mClient.OptionHistoryAsync("PersonalAddonII", "LD-Equate Option - Instrument Template Setting - Excel Click", 2088);
            GridExcelColumnGenerator();
            FillRecords("Excel");
        }
        #endregion

        #region Interface Implementation

        /// <summary>
        /// Window title for this form.
        /// </summary>
        public string GetTitle()
        {
            return "Instrument Template Setting";
        }

        /// <summary>
        /// Control focused when the form opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return txtTemplateCode;
            }
        }

        /// <summary>
        /// Tears the form down: aborts the last client and detaches its handlers, nulls every list
        /// and helper, detaches the checkbox, browse window, grid and pager handlers, and finally
        /// nulls the named controls. Handlers on clients replaced earlier in _mClient are not
        /// reached. The grid events are detached before gcCTCLTemplate is nulled, because after
        /// that the field can no longer be used.
        /// </summary>
        public void Dispose()
        {
            if (_mClient != null)
            {
                _mClient.Abort();
                _mClient.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_mClient_OptionHistoryCompleted);
                _mClient.fillBuySellCompleted -= new EventHandler<FenraTo.AddonProxy.fillBuySellCompletedEventArgs>(_mClient_fillBuySellCompleted);
                _mClient.getCTCLTemplateInstrumentDetailCompleted -= new EventHandler<FenraTo.AddonProxy.getCTCLTemplateInstrumentDetailCompletedEventArgs>(_mClient_getCTCLTemplateInstrumentDetailCompleted);
                _mClient.GetCTCLTemplateMasterRecordsCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetCTCLTemplateMasterRecordsCompleted);
                _mClient.UpdateInstruTempDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.UpdateInstruTempDetailsCompletedEventArgs>(_mClient_UpdateInstruTempDetailsCompleted);
                _mClient.GetCTCLTemplateMasterRecordsCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>(_mClient_GetTempMasterCompleted);
                
                _mClient.getCTCLTemplateMasterSaveCompleted -= new EventHandler<FenraTo.AddonProxy.getCTCLTemplateMasterSaveCompletedEventArgs>(_mClient_getCTCLTemplateMasterSaveCompleted);
                _mClient.GetCTCLTemplateMasterGridCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterGridCompletedEventArgs>(_mClient_GetCTCLTemplateMasterGridCompleted);
                _mClient.GetCTCLTemplateMasterRecordsCompleted -= new EventHandler<FenraTo.AddonProxy.GetCTCLTemplateMasterRecordsCompletedEventArgs>((src1, e1) => { });
                _mClient = null;
            }
            CurrentRecordNumber = default(int?);
            // Strings are set to null, not empty, so no handler may run after Dispose.
            CurrCRUDState = fileName = strFieldName = strValue = FieldName = value = lcISINCODE = sRepHdr = lcStr = lcSql = lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnSummary = lcColumnVisible = null;
            LDCTCLTemplateMasterSearch = null;
            FetchGridRecords = null;
            _lcInstrumentDet = null;
            loListContainer = null;
            _CTCLTemplateMasterList = null;
            _ListBackUp = _listItemsSource = _listSubtype = null;
            objInstruTempMaster = null;
            updateInstruTempDetReq = null;
            listBuySell = null;
            lstTemplateMaster = null;
            _lstInstruTempDet = _lstInstruTempDetCopy = _listSelect = _listTemp = null;
            _list = null;
            lstTempMaster = null;
            _listItem = null;
            _tblld = null;
            FetchRecords = null;
            lstShortcutInfo = null;
            ccboType.ItemsSource = null;
            if (biDelete != null) biDelete = null;
            if (bi != null) bi = null;
            if (biDeleteMulti != null) biDeleteMulti = null;
            if (strTempList != null) strTempList = null;
            if (obj != null)
            {
                obj.Closed -= new EventHandler(obj_Closed);
                obj = null;
            }
            if (grdColumnGenerate != null) grdColumnGenerate = null;
            if (dGrid != null)
            {
                dGrid = null;
            }
            if (_mbrowseBox != null)
            {
                _mbrowseBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(_mbrowseBox_GridRowDoubleClicked);
                _mbrowseBox = null;
            }
            if (objUploader != null)
            {
                objUploader = null;
            }
            if (chkSelectAll != null)
            {
                chkSelectAll.Loaded -= new System.Windows.RoutedEventHandler(chkSelectAll_Loaded);
                chkSelectAll.Checked -= new System.Windows.RoutedEventHandler(chkSelectAll_Checked);
                chkSelectAll.Unchecked -= new System.Windows.RoutedEventHandler(chkSelectAll_Unchecked);
                chkSelectAll = null;
            }
            if (dxWindow != null)
            {
                dxWindow = null;
            }
            gcCTCLTemplate.ColumnHeaderClick -= new ColumnHeaderClickEventHandler(gcCTCLTemplate_ColumnHeaderClick);
            gcCTCLTemplate.ShowGridMenu -= new GridMenuEventHandler(gcCTCLTemplate_ShowGridMenu);
            gcCTCLTemplate.CellValueChanged -= new CellValueChangedEventHandler(grvwCtcl_CellValueChanged);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            LayoutRoot = null;
            lytBtns = null;
            crud = null;
            myPager = null;
            txtTemplateCode = null;
            txtTemplateName = null;
            ccboType = null;
            btnRefresh = null;
            grCtclTemplate = null;
            colSelect = null;
            gcchkNCELECT = null;
            Col1 = null;
            Col2 = null;
            colAddMarginPerc = null;
            gctxtAddMarginPerc = null;
            colAddDeliveryPerc = null;
            gctxtAddDeliveryPerc = null;
            Col5 = null;
            SubTypeCombo = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;
            Col13 = null;
            Col33 = null;
            Col15443 = null;
            colBuyOrSellAllow = null;
            ccboBSA = null;
            colFreshPosSellAllow = null;
            txtFPSA = null;
            colFreshPosBuyAllow = null;
            txtFPBA = null;
            colOSOAllowed = null;
            txtOSOA = null;
            colOSOAllowedForMBP = null;
            txtOSOMBP = null;
            colOSOAllowedForMSP = null;
            txtOSOMSP = null;
            colOSOAllowedForDBP = null;
            txtOSODBP = null;
            colOSOAllowedForDSP = null;
            txtOSODSP = null;
            colMaxOrderQty = null;
            txtMaxOrderQty = null;
            colMaxOrderValue = null;
            txtMaxOrdervalue = null;
            colQtyLimit = null;
            txtQtyLimit = null;
            colValueLimit = null;
            txtValueLimit = null;
            ColInstCode = null;
            gcCTCLTemplate = null;
        }

        #endregion
    }
}
