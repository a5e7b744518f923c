/*
 * Runs one of two data-entry screens in a single control, chosen by the option string given to the
 * constructor: "brCompanyGro33" maps a scrip's exchange book types to brokerage book types, and
 * "brDayToDay1547" records courier dispatch rows for a courier and date, typed in or imported from
 * CSV. Nearly every method branches on OptionName, so each path touches only its own controls.
 * Reads go through asynchronous MasterServiceClient calls whose Completed handlers fill the shared
 * lists and grids. Saves compress a list, upload it with Uploader, and then call a service with
 * the uploaded item's name. CurrCRUDState, set by the CRUD button lambdas, steers FillData and the
 * save result, and btnCourClientClick tells the one shared search window whether it is looking up
 * couriers or clients.
 */
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using ButtonType = AppControls.ButtonType;
namespace FenraTo.Master.CompanyGroupMaster
{
    public partial class CompBookTypCreation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced by a new client before most requests, with a handler attached to that new
        /// instance. Handlers later detach from whichever client this field holds at that moment.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Builds grid columns from parallel pipe-separated strings, one entry per column.
        /// </summary>
        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// Book type rows for the current scrip. It is bound to grdCompBooktyp and is the list
        /// compressed and uploaded on save.
        /// </summary>
        List<CompanyBookTypSC> _CompanyBk = new List<CompanyBookTypSC>();
        /// <summary>
        /// Scrip rows from the last details or search response. Row 0 is bound to LayoutRoot.
        /// </summary>
        List<ScripCodeSC> _ScripCode = new List<ScripCodeSC>();
        /// <summary>
        /// Every exchange book type returned for the scrip. Rows are filtered by Code to fill the
        /// brokerage book combo for one grid row.
        /// </summary>
        List<Booktype> _BookTyp = new List<Booktype>();
        /// <summary>
        /// Starts at 1 and follows the pager. Cancel reloads this record.
        /// </summary>
        int CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count reported by the server, used to size the pager.
        /// </summary>
        int MaxRecordNumber = 0;
        /// <summary>
        /// A single search window that is reused. It is hidden, not closed, after a pick, and its
        /// columns and handlers are rebuilt for each opening.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Takes the values "Inserted", "Updated", "Search" or "Cancel" from the CRUD lambdas. It
        /// is empty until the first button press. FillData, the grid handlers and the save message
        /// read it.
        /// </summary>
        String CurrCRUDState = string.Empty;
        /// <summary>
        /// Shared editor settings for the Brokerage Book column. Its ItemsSource is swapped per row
        /// so it lists only the book types of that row's exchange.
        /// </summary>
        private ComboBoxEditSettings cboBrokBooktyp = new ComboBoxEditSettings();
        /// <summary>
        /// Set again on each save. Completion and error events are handled by
        /// objUploader_FileUploadCompleted and objUploader_UploadError.
        /// </summary>
        private Uploader oUpload = null;
        private string OptionName = string.Empty;
        /// <summary>
        /// Upload name for courier saves: a fixed prefix, a new GUID and ".txt", so each save gets
        /// a distinct name.
        /// </summary>
        private string lcXmlFileName = string.Empty;
        /// <summary>
        /// Row type for the courier status combo. FillData fills it with the entries "G" and "I".
        /// </summary>
        public class _statuscombo
        {
            public string ComboText { get; set; }
        }
        /// <summary>
        /// OptionName must be set before any other call, and InitializeComponent must run before
        /// the calls that touch controls. FillData(null, false), grid generation, button wiring and
        /// shortcut rows all branch on the option.
        /// </summary>
        public CompBookTypCreation(string Option)
        {
            OptionName = Option;
            InitializeComponent();
            FillData(null, false);
            GenCompBooktypGrid();
            CrudNavigation();
            ShortCutBind();
            // Keeps the reused search window out of view until a search button calls ShowDialog.
            search.Hide();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            tblCompBooktyp.ShowingEditor += new ShowingEditorEventHandler(tblCompBooktyp_ShowingEditor);
        }
        #region General Function
        /// <summary>
        /// Binds the toolbar for the active option. brCompanyGro33 uses btnBasic's
        /// Add/Edit/Search/Cancel/Save/Info, brDayToDay1547 uses ActBtn's Refresh/Import/Save/Info,
        /// and any other option binds neither. Each lambda returns true after its work.
        /// </summary>
        private void CrudNavigation()
        {
            if (OptionName.Equals("brCompanyGro33"))
            {
                _CurrCRUDControl = btnBasic;
                btnBasic.AddFunc = () =>
                {
                    // The state is set before the action runs, so FillData, the grid handlers and
                    // the save result all see the new mode.
                    CurrCRUDState = "Inserted";
                    btnBasic_AddClick();
                    return true;
                };
                btnBasic.EditFunc = () =>
                {
                    CurrCRUDState = "Updated";
                    btnBasic_EditClick();
                    return true;
                };
                btnBasic.SearchFunc = () =>
                {
                    // Search reuses the scrip button handler. Null sender and args are fine
                    // because ScripBtn_Click reads neither.
                    CurrCRUDState = "Search";
                    ScripBtn_Click(null, null);
                    return true;
                };
                btnBasic.CancelFunc = () =>
                {
                    CurrCRUDState = "Cancel";
                    // Cancel reloads the record the pager last pointed to, or record 1 if the
                    // pager never moved. Because the state is "Cancel", FillData re-enables the
                    // pager and locks the scrip inputs.
                    FillData(CurrentRecordNumber, false);
                    return true;
                };
                btnBasic.SaveFunc = () =>
                {
                    // Save does not change CurrCRUDState, so the result handler still knows
                    // whether an insert or an edit is being saved.
                    btnBasic_SaveClick();
                    return true;
                };
                btnBasic.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                _CurrActionControl = ActBtn;
                ActBtn.RefreshFunc = () =>
                {
                    FunctRefresh();
                    return true;
                };
                ActBtn.ImportFunc = () =>
                {
                    FunctImport();
                    return true;
                };
                ActBtn.SaveFunc = () =>
                {
                    FunctSave();
                    return true;
                };
                ActBtn.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };
            }
        }
        #endregion Function
        private void InfoClick()
        {
            // Sets the base-class flag that shows the shortcut table built in ShortCutBind.
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut help rows for the active option. Each row holds a label, a key
        /// combination and a description in STr1 to STr3, and some rows also carry a code string in
        /// STr4.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> TblShortKeyInfo = new List<tbllds>();

            if (OptionName.Equals("brCompanyGro33"))
            {
                // Inside this branch the OptionName test is always true, so STr4 always gets the
                // code string.
                TblShortKeyInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = OptionName.Equals("brCompanyGro33") ? "COMPANYBOOKTYPEADD" : string.Empty });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = OptionName.Equals("brCompanyGro33") ? "COMPANYBOOKTYPEEDIT" : string.Empty });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                TblShortKeyInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                TblShortKeyInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "COURIERDETAILS" });
            }
            // Gives the rows to the shortcut grid, or an empty list when the option matches
            // neither branch.
            ShortcutKeyInfo.FillGrid(TblShortKeyInfo, false);
        }
        //Generic function: To Fill data to the relevant controls
        //passing integer value will give multiple record
        //RecAll = false; Retrive only number of records mentioned in EndRecord variable. RecAll == True Retrive All record.
        #region Company Book Type Approval
        private void FillData(int? RecoNo, bool AllRecord)
        {
            // For brCompanyGro33, shows the scrip layout and enables the scrip inputs only while
            // inserting. The pager is re-enabled after Cancel or Search. It then asks the server
            // for scrip details, passing the record number (null from the constructor), the
            // all-records flag and the current state; mClient_getScripCodedetailsCompleted handles
            // the reply.
            if (OptionName.Equals("brCompanyGro33"))
            {
                LytGroupCourr1.Visibility = Visibility.Collapsed;
                layoutGroup1.Visibility = Visibility.Visible;
                if (CurrCRUDState == "Inserted") { EnabledControls(true); } else { EnabledControls(false); }
                if (CurrCRUDState == "Cancel" || CurrCRUDState == "Search") { myPager.IsEnabled = true; }
                // A new client is created each time and the completed handler attached to it. The
                // handler detaches itself from mClient when it runs.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getScripCodedetailsCompleted += new EventHandler<getScripCodedetailsCompletedEventArgs>(mClient_getScripCodedetailsCompleted);
                mClient.getScripCodedetailsAsync(RecoNo, AllRecord, CurrCRUDState);
                // Cleared in mClient_getScripCodedetailsCompleted.
                IsLoading = true;
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                // For brDayToDay1547, FillData resets the form to a blank dispatch: the grid and
                // header texts are cleared, the dispatch date is set to now, the inputs are
                // enabled, and only Refresh and Import are turned on.
                layoutGroup5.Visibility = Visibility.Visible;
                layoutGroup1.Visibility = Visibility.Collapsed;
                LytGroupCourr1.Visibility = Visibility.Visible;
                grdCourier.ItemsSource = null;
                ctxtCourcode.Text = ctxtCourName.Text = ctxtPickupboy.Text = ntxtMobile.Text = ctxtCourCont.Text = ctxtSMSMes.Text = string.Empty;
                dtDispatch.DateTime = DateTime.Now;
                EnabledControls(true); BtnEnableDisable(true, false, true);

                // The list is cleared first, so repeated calls (for example after a successful
                // save) do not add "G" and "I" twice. cboStatus is bound to it in
                // mClient_getCourierGridDetailsCompleted.
                _Status.Clear();
                _Status.Add(new _statuscombo { ComboText = "G" });
                _Status.Add(new _statuscombo { ComboText = "I" });

                ctxtCourcode.Focus();
            }
        }
        private void btnBasic_SaveClick()
        {
            // An empty scrip code stops the save and rolls back btnBasic's transaction.
            if (string.IsNullOrWhiteSpace(ctxtScripcode.Text))
            {
                MessageHelper.Show("Scrip Code cannot be left Empty", "Scrip Code Problem", ctxtScripcode);
                btnBasic.CancelTransaction();
            }
            else if (grdCompBooktyp.ItemsSource != null)
            {
                // _CompanyBk is the list bound to the grid, so cell edits made on its rows are
                // part of the compressed data.
                Byte[] saveData = DeCompressor.ExecuteCompressInByte(_CompanyBk);
                // The upload is given an empty name. objUploader_FileUploadCompleted receives the
                // stored item's name and passes it to ScripexbooktypeaddAsync.
                oUpload = new Uploader(string.Empty, saveData);
                oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                oUpload.StartUpload();
                IsLoading = true;
            }
        }
        /// <summary>
        /// Entry i of each string describes grid column i: caption, width, type, field, alignment
        /// flag and focus flag. Adding or moving a column means editing every string in step.
        /// Columns[3] below depends on cBrokbooktype staying fourth.
        /// </summary>
        private void GenCompBooktypGrid()
        {
            String ColumnCaption = string.Empty;
            String ColumnWidth = string.Empty;
            String ColumnType = string.Empty;
            String FieldName = string.Empty;
            String GridCellAlignment = string.Empty;
            String IsFocus = string.Empty;
            //Generate the grid for the Company Book Type Creation 
            if (OptionName.Equals("brCompanyGro33"))
            {
                // Ten entries per string. The "K" type marks the Exist column (nBookexist); the
                // other columns are "C".
                ColumnCaption = "Exchange|Book Type|Exist|Brokerage Book|Brokerage Book Type Code|Operator|Book Type Code|Stk Code|Symbol|Market Type";
                ColumnWidth = "150|200|50|200|50|80|80|80|80|80";
                ColumnType = "C|C|K|C|C|C|C|C|C|C";
                FieldName = "cExchcode|cBooktype|nBookexist|cBrokbooktype|cBrokshortbooktypecode|cOperation|cBooktypecode|cStkcode|cSymbol|cMarkettype";
                GridCellAlignment = "Y|Y|Y|Y|N|N|N|N|N|N";
                IsFocus = "N|N|N|N|N|N|N|N|N|N";
                mGridGenrater.Generate(ColumnCaption, FieldName, GridCellAlignment, ColumnWidth, ColumnType, IsFocus, grdCompBooktyp, "", false);
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                // The courier option builds no book type grid. It only switches which layout group
                // is shown.
                layoutGroup5.Visibility = Visibility.Visible;
                layoutGroup4.Visibility = Visibility.Collapsed;
            }
            if (OptionName.Equals("brCompanyGro33"))
            {
                // Display and value are both BookType, so the cell stores the book type text.
                // tblCompBooktyp_CellValueChanged then looks that text up to fill the short code.
                cboBrokBooktyp.DisplayMember = "BookType";
                cboBrokBooktyp.ValueMember = "BookType";
                cboBrokBooktyp.AutoComplete = cboBrokBooktyp.ImmediatePopup = true;
                cboBrokBooktyp.IsTextEditable = true;
                // Column 3 is cBrokbooktype. The shared combo settings are attached here, and only
                // their ItemsSource changes later.
                grdCompBooktyp.Columns[3].EditSettings = cboBrokBooktyp;
                grdCompBooktyp.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }

        private void grdCompBooktyp_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            // For brCompanyGro33 while inserting or editing, limits the brokerage combo to book
            // types whose Code equals the new row's trimmed exchange code, sorted by BookType. For
            // example, a row with cExchcode "X1 " lists only Booktype rows with Code "X1".
            if (OptionName.Equals("brCompanyGro33"))
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    var SelectedRow = e.NewItem as CompanyBookTypSC;
                    if (SelectedRow == null) { return; }
                    var objs = _BookTyp.Where(obj => obj.Code == SelectedRow.cExchcode.Trim()).OrderBy(x => x.BookType).ToList();
                    cboBrokBooktyp.ItemsSource = objs;
                }
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                // For the courier grid, checks the row being left (OldItem). The check is skipped
                // right after a delete (InsDelRow false) and for rows flagged "D". Only the first
                // failing field is reported, in the order document number, client code, contents.
                // The current column moves to that field, but leaving the row is not blocked.
                if (!InsDelRow) { return; }
                var SelectedRow = e.OldItem as ModCourierGridSC;
                if (SelectedRow == null || SelectedRow.DeleteFlag == "D") { return; }
                else if (SelectedRow.NDOCUMENTNUMBER <= 0)
                {
                    MessageHelper.Show("Courier Document number cannot be less than or Equal to Zero", "Documnet # Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["NDOCUMENTNUMBER"];
                }
                else if (string.IsNullOrEmpty(SelectedRow.OOWNCODE))
                {
                    MessageHelper.Show("Client code cannot be left empty", "Client Code Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["OOWNCODE"];
                }
                else if (string.IsNullOrEmpty(SelectedRow.CDOCUMENTCONTENTS))
                {
                    MessageHelper.Show("Paket Contents need to be Mentioned", "Packet Contents Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["CDOCUMENTCONTENTS"];
                }
                else { }
            }
        }
        private void grdCompBooktyp_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            // Replaces a blank or whitespace-only brokerage book with a single space. All other
            // columns keep their normal text.
            var row = e.Row as CompanyBookTypSC;
            if (e.Column.FieldName == "cBrokbooktype")
            {
                if (row == null) { return; }
                e.DisplayText = string.IsNullOrWhiteSpace(row.cBrokbooktype) ? " " : row.cBrokbooktype;
            }
        }
        void ctxtScripcode_LostFocus(object sender, RoutedEventArgs e)
        {
            // Runs when either header code box is non-empty. For brCompanyGro33 it builds an
            // exact-match filter with single quotes doubled, so "AB'C" becomes " where
            // CSCRIPCODE='AB''C' ". The "LostF" user state tells mClient_ScripSearchCompleted to
            // resolve the name. For brDayToDay1547 it sends the raw courier code in "Lost" mode
            // with the same "LostF" state.
            mClient = ServiceFactory.CreateMasterClient();
            string lcWhereClause = string.Empty;
            if (!(string.IsNullOrEmpty(ctxtScripcode.Text)) || (!string.IsNullOrEmpty(ctxtCourcode.Text)))
            {
                if (OptionName.Equals("brCompanyGro33"))
                {
                    lcWhereClause = " where CSCRIPCODE='" + (ctxtScripcode.Text ?? string.Empty).Replace("'", "''") + "' ";
                    mClient.ScripSearchCompleted += new EventHandler<ScripSearchCompletedEventArgs>(mClient_ScripSearchCompleted);
                    mClient.ScripSearchAsync(lcWhereClause, "LostF");
                }
                else if (OptionName.Equals("brDayToDay1547"))
                {
                    lcWhereClause = ctxtCourcode.Text;
                    mClient.getCouriermasterdaytodayCompleted += new EventHandler<getCouriermasterdaytodayCompletedEventArgs>(mClient_getCouriermasterdaytodayCompleted);
                    mClient.getCouriermasterdaytodayAsync("Lost", lcWhereClause, "LostF");
                }
                // Cleared in the matching completed handler.
                IsLoading = true;
            }
        }
        void tblCompBooktyp_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (OptionName.Equals("brCompanyGro33"))
            {
                // Picking a brokerage book copies the GroupCode of the first Booktype whose
                // BookType equals the trimmed value into the row's short book type code column.
                if (e.Column.FieldName.Equals("cBrokbooktype"))
                {
                    CompanyBookTypSC row = e.Row as CompanyBookTypSC;
                    var obj = _BookTyp.Where(objs => objs.BookType == Convert.ToString(e.Value).Trim()).FirstOrDefault();
                    row.cBrokshortbooktypecode = obj.GroupCode;
                }
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                // Courier checks are keyed on the column's Name (gc...), while focus moves use the
                // bound field names.
                if (e.Column == null) { return; }
                ModCourierGridSC row = e.Row as ModCourierGridSC;
                if (row == null) { return; }
                if ((e.Column.Name == "gcDocumNo") && (row.NDOCUMENTNUMBER <= 0))
                {
                    MessageHelper.Show("Courier Document number cannot be less than or Equal to Zero", "Documnet # Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["NDOCUMENTNUMBER"];
                }
                else if ((e.Column.Name == "gcClientCode") && (string.IsNullOrEmpty(row.OOWNCODE)))
                {
                    MessageHelper.Show("Client code cannot be left empty", "Client Code Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["OOWNCODE"];
                }
                else if ((e.Column.Name == "gcClientCode") && (!string.IsNullOrWhiteSpace(row.OOWNCODE)))
                {
                    // A non-empty client code starts a lookup with an "and oowncode=" filter,
                    // quotes doubled, and the "ClientLost" state. mClient_GetMainClientCompleted
                    // then writes the client name (FIBSACCT) into the focused row or clears it.
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                    mClient.GetMainClientAsync(" and oowncode='" + row.OOWNCODE.Trim().Replace("'", "''") + "' ", "ClientLost");
                    IsLoading = true;
                }
                else if ((e.Column.Name == "gcCourierCont") && (string.IsNullOrWhiteSpace(row.CDOCUMENTCONTENTS)))
                {
                    MessageHelper.Show("Paket Contents need to be Mentioned", "Packet Contents Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["CDOCUMENTCONTENTS"];
                }
                else { }
            }
            else { }
        }
        /// <summary>
        /// Client used only to log the Import click in option history.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        private void FunctSave()
        {
            // Saves only if validated() passes and the user answers Yes. It then serializes the
            // whole _GridCourier list, including rows flagged "D", compresses it and uploads it.
            // Completion leads to InsertUpCorierDispatchAsync. No returns focus to the grid.
            // Cancel resets the grid and header texts but keeps the date and status list.
            if (validated())
            {
                var lcFunctRes = MessageHelper.Show("Do you want to update record ?", "Update Record ", MsgBoxBtnType.YesNoCancel);
                if (lcFunctRes == AppControls.ErrorWindow.Result.Yes)
                {
                    lcXmlFileName = "cashequl" + Guid.NewGuid().ToString() + ".txt";
                    // Serialization and compression are two steps here, while the book type save
                    // uses DeCompressor.ExecuteCompressInByte in one call.
                    Byte[] serializedData = ServerSerialization.Client.Serialize(_GridCourier);
                    Byte[] saveData = DeCompressor.GetCompressedByteArray(serializedData);
                    oUpload = new Uploader(lcXmlFileName, saveData);
                    oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    oUpload.StartUpload();
                    IsLoading = true;
                }
                if (lcFunctRes == AppControls.ErrorWindow.Result.No)
                {
                    grdCourier.Focus();
                }
                if (lcFunctRes == AppControls.ErrorWindow.Result.Cancel)
                {
                    EnabledControls(true);
                    BtnEnableDisable(true, false, true);
                    grdCourier.ItemsSource = null;
                    ctxtCourcode.Text = ctxtCourName.Text = ctxtPickupboy.Text = ntxtMobile.Text = ctxtCourCont.Text = ctxtSMSMes.Text = string.Empty;
                    ctxtCourcode.Focus();
                }
            }
        }
        private void FunctImport()
        {
            // Import needs a courier code, a pick-up person and packet contents; only the first
            // missing one is reported. On Yes it logs the click, clears the grid and asks for one
            // CSV file. If a file is picked, it fetches the full client master (empty filter) and
            // parses the file inside that reply, so every row can be matched to a client.
            if (string.IsNullOrEmpty(ctxtCourcode.Text)) { MessageHelper.Show("Courier Code cannot be left empty", "Courier Code", ctxtCourcode); }
            else if (string.IsNullOrEmpty(ctxtPickupboy.Text)) { MessageHelper.Show("Pick Up Boy name cannot be left empty", "Pick Up Boy", ctxtPickupboy); }
            else if (string.IsNullOrEmpty(ctxtCourCont.Text)) { MessageHelper.Show("Paket Contents need to be Mentioned", "Packet Contents Problem", ctxtCourCont); }
            else
            {
                var lcFunctRes = MessageHelper.Show("Do you want to Import record ?", "Import Record ", MsgBoxBtnType.YesNo);
                if (lcFunctRes == AppControls.ErrorWindow.Result.Yes)
                {
                    //Save history for the Import click
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // The history call runs on its own. Its completed handler only detaches
                    // itself, so the import does not wait on it.
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Day to Day - Courier Dispatch Details - Import Click ", 1547, null);


                    grdCourier.ItemsSource = null;
                    Microsoft.Win32.OpenFileDialog mOpenFileDialog = new Microsoft.Win32.OpenFileDialog() { Filter = "(*.csv)|*.csv", Multiselect = false };
                    // Set before the dialog opens and reset in the else branch when no file is
                    // chosen.
                    IsLoading = true;
                    if ((bool)mOpenFileDialog.ShowDialog())
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        // This lambda captures mOpenFileDialog, so the chosen file is opened only
                        // after the client list has arrived. Being anonymous, it is attached to
                        // this one new client and is not among the handlers detached by name.
                        mClient.GetMainClientCompleted += (src, e) =>
                        {
                            List<ListContainer> lcListType = null;
                            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
                            {
                                _MainClientDeatails = DeCompressor.Execute<List<getClientlisttable>>(lcListType[0].ListItem);
                                if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                                {
                                    // Any earlier rows are dropped and a new list is started, so
                                    // the import replaces the grid contents instead of adding to
                                    // them.
                                    _GridCourier.Clear();
                                    BtnEnableDisable(false, false, true);
                                    grdCourier.ItemsSource = null;
                                    var x = string.Empty;
                                    _GridCourier = new List<ModCourierGridSC>();
                                    IsLoading = true;
                                    StreamReader sReader = new StreamReader(mOpenFileDialog.OpenFile());
                                    // lineNumber counts loop passes and is shown in the error
                                    // message when a row fails. Only passes with lineNumber above
                                    // 1 read a line.
                                    int lineNumber = 1;
                                    string errMsg = string.Empty;
                                    try
                                    {
                                        while (!sReader.EndOfStream)
                                        {
                                            if (lineNumber > 1)
                                            {
                                                var ed = sReader.ReadLine();
                                                if (ed == null) { errMsg += "This is not a valid file"; }
                                                if (ed.IndexOf(",") < 0) { errMsg += "File Format incorrect"; }
                                                if (string.IsNullOrWhiteSpace(ed[1].ToString().Trim())) { errMsg += "Client Code cannot be left Blank "; }
                                                if (ed[1].ToString().Trim().Length > 10) { errMsg += "Client Code cannot be greater then 10 Character"; }
                                                // Messages collected by the checks above are shown
                                                // together, and the whole import stops. Rows already
                                                // parsed stay only in _GridCourier and are not bound
                                                // to the grid.
                                                if (!string.IsNullOrEmpty(errMsg)) { MessageHelper.Show(errMsg); IsLoading = false; return; }
                                                var lcarr = ed.Split(',');
                                                var import = new ModCourierGridSC
                                                {
                                                    CCOURIERCODE = ctxtCourcode.Text,
                                                    CCOURIERNAME = ctxtCourName.Text,
                                                    NDOCUMENTNUMBER = Convert.ToDouble(lcarr[0]),
                                                    DCOURIERDATE = dtDispatch.DateTime,
                                                    CDOCUMENTCONTENTS = ctxtCourCont.Text,
                                                    CCOURIERSTATUS = "G",
                                                    CSMSMESSAGE = ctxtSMSMes.Text,
                                                    CPICKUPPERSON = ctxtPickupboy.Text,
                                                    CPICKUPMOBILENUMBER = ntxtMobile.Text,
                                                    OOWNCODE = Convert.ToString(lcarr[1]),
                                                    FIBSACCT = string.Empty,
                                                    DeleteFlag = "I"
                                                };
                                                // Throwing sends control to the catch, which
                                                // abandons the file, reports the current lineNumber
                                                // and leaves only Import enabled.
                                                if (import.NDOCUMENTNUMBER <= 0)
                                                {
                                                    throw new Exception("Courier Document number cannot be less than or Equal to Zero");
                                                }
                                                if (string.IsNullOrWhiteSpace(import.OOWNCODE))
                                                {
                                                    throw new Exception("Client Code cannot be left Empty ");
                                                }
                                                // Matches on the trimmed client code against the
                                                // master list fetched for this import. The matched
                                                // client's name fills FIBSACCT, which validated()
                                                // later requires.
                                                var obj = _MainClientDeatails.Where(oj => oj.OOWNCODE.Trim() == import.OOWNCODE.Trim()).FirstOrDefault();
                                                if (obj == null)
                                                {
                                                    throw new Exception("Client Code Does not exist in the Client Master ");
                                                }
                                                import.FIBSACCT = ((obj == null) ? string.Empty : obj.FIBSACCT);
                                                _GridCourier.Add(import);
                                            }
                                            lineNumber++;
                                        }
                                        // The grid gets a copy sorted by document number, while
                                        // _GridCourier keeps file order. CreateRow takes the next
                                        // number from the last row of this sorted copy.
                                        grdCourier.ItemsSource = _GridCourier.OrderBy(c => c.NDOCUMENTNUMBER).ToList();
                                        IsLoading = false;
                                        MessageHelper.Show("file imported successfully", "File Import", grdCourier);
                                        // After a good import only Save stays enabled, so Refresh
                                        // or a second Import cannot replace the rows before
                                        // saving.
                                        BtnEnableDisable(false, true, false);
                                    }
                                    catch (Exception ex)
                                    {
                                        IsLoading = false;
                                        x = "Failed";
                                        MessageHelper.Show(ex.Message + "\nFile not in proper format.\nError on line number:" + lineNumber, "Error in File", grdCourier);
                                        BtnEnableDisable(false, false, true);
                                    }
                                }
                                else
                                {
                                    IsLoading = false;
                                    MessageHelper.Show("No Data in Client Master", "No Data");
                                }
                            }
                        };
                        mClient.GetMainClientAsync(string.Empty, null);
                    }
                    else { IsLoading = false; }
                }
                if (lcFunctRes == AppControls.ErrorWindow.Result.No)
                {
                    // Declining the import restores the Refresh and Import buttons and leaves an
                    // empty grid.
                    IsLoading = false;
                    BtnEnableDisable(true, false, true);
                    grdCourier.ItemsSource = null;
                }
            }
        }
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Detaches itself so the history client keeps no handler after the one logged click.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        private void FunctRefresh()
        {
            // Needs a courier code and pick-up person, then loads the dispatch rows saved for that
            // courier and dispatch date. mClient_getCourierGridDetailsCompleted handles the reply.
            if (string.IsNullOrEmpty(ctxtCourcode.Text)) { MessageHelper.Show("Courier Code cannot be left empty", "Courier Code", ctxtCourcode); }
            else if (string.IsNullOrEmpty(ctxtPickupboy.Text)) { MessageHelper.Show("Pick Up Boy name cannot be left empty", "Pick Up Boy", ctxtPickupboy); }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getCourierGridDetailsCompleted += new EventHandler<getCourierGridDetailsCompletedEventArgs>(mClient_getCourierGridDetailsCompleted);
                mClient.getCourierGridDetailsAsync(ctxtCourcode.Text.Trim(), dtDispatch.DateTime, null);
                IsLoading = true;
            }
        }

        private void BtnEnableDisable(bool Refresh, bool Save, bool Import)
        {
            // The arguments are always in Refresh, Save, Import order. For example, (false, true,
            // false) leaves only Save enabled.
            ActBtn.EnableButton(ButtonType.Refresh, Refresh);
            ActBtn.EnableButton(ButtonType.Save, Save);
            ActBtn.EnableButton(ButtonType.Import, Import);
        }

        private void EnabledControls(bool EnbDisb)
        {
            // Does nothing once the control is closing, so late callbacks do not touch controls
            // being torn down.
            if (isClosing) { return; }
            if (OptionName.Equals("brCompanyGro33") && ctxtScripcode != null)
            {
                // Only the scrip code box and its search button change; the book type grid's
                // editing is governed by tblCompBooktyp_ShowingEditor.
                ctxtScripcode.IsEnabled = ScripBtn.IsEnabled = EnbDisb;
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                ctxtCourcode.IsEnabled = ctxtPickupboy.IsEnabled = ntxtMobile.IsEnabled = dtDispatch.IsEnabled = ctxtCourCont.IsEnabled = ctxtSMSMes.IsEnabled = ClientBtn.IsEnabled = EnbDisb;
            }
        }
        //New creation 
        void AddFunction()
        {
            // Prepares an empty entry: the scrip inputs are enabled, paging is disabled so
            // navigation cannot load another record, and the bound header and grid are cleared.
            // Focus is queued on the Dispatcher so it is set after the current UI work finishes.
            EnabledControls(true);
            myPager.IsEnabled = false;
            LayoutRoot.DataContext = null;
            grdCompBooktyp.ItemsSource = null;
            MyExtendedMethods.BeginInvoke(Dispatcher, () => { ctxtScripcode.Focus(); });
        }
        //Required by all the click event to Enable all the required contol for creation for any grid under multiinstance.
        void btnBasic_AddClick()
        {
            AddFunction();
        }
        //Enable all the controls which are required to be Disabled while creation is taking place.
        void btnBasic_EditClick()
        {
            // Edit requires a loaded book type grid. The scrip inputs and pager are locked so the
            // record cannot change while its rows are edited.
            if (grdCompBooktyp.ItemsSource != null)
            {
                myPager.IsEnabled = false;
                EnabledControls(false);
                grdCompBooktyp.CurrentColumn = grdCompBooktyp.Columns[0];
                grdCompBooktyp.Focus();
            }
            else
            {
                MessageHelper.Show("No data for edit", "No Record", grdCompBooktyp);
            }
        }
        public void FetchingRecord(int nRecordNo)
        {
            // Loads one record through FillData using the pager's row number, in the current CRUD
            // state.
            FillData(nRecordNo, false);
        }

        void SearchGridColumnGenerator()
        {
            // Clears the previous columns and filter, because the one window serves scrip, courier
            // and client lookups in turn.
            search.Columns.Clear(); search.GridControl.FilterString = string.Empty;
            string ColumnCaption = string.Empty; string ColumnWidth = string.Empty; string ColumnType = string.Empty; string FieldName = string.Empty; string AllowEditing = string.Empty; string IsFocus = string.Empty;
            search.Title = "Account Search";
            // The column set follows the option and, for couriers, btnCourClientClick: 1 gives
            // courier master columns, 2 gives client columns. With the courier option and a value
            // of 0, all specs stay empty.
            if (OptionName.Equals("brCompanyGro33"))
            {
                ColumnCaption = "Scrip Code| Scrip Name| Demat";
                FieldName = "CSCRIPCODE|SCRIPNAME|DEMAT";
                AllowEditing = "Y|Y|Y";
                ColumnWidth = "150|500|100";
                ColumnType = "C|C|C";
                IsFocus = "N|N|N";
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                if (btnCourClientClick == 1)
                {
                    ColumnCaption = "Courier Code|Courier Name|Address 1|Address 2|Address 2|City|Pincode|Country|State";
                    FieldName = "CCOURIERCODE|CCOURIERNAME|CCOURIERADDRESS1|CCOURIERADDRESS2|CCOURIERADDRESS3|CCOURIERCITY|NCOURIERPINCODE|CCOURIERCOUNTRY|CCOURIERSTATE";
                    AllowEditing = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|150|100|100|100|60|60|60|60";
                    ColumnType = "C|C|C|C|C|C|N|C|C";
                    IsFocus = "N|N|N|N|N|N|N|N|N";
                }
                else if (btnCourClientClick == 2)
                {
                    ColumnCaption = "Client Code|Client Name|Branch Code|Terminal Code";
                    FieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                    AllowEditing = "Y|Y|Y|Y";
                    ColumnWidth = "150|320|100|100";
                    ColumnType = "C|C|C|C";
                    IsFocus = "N|N|N|N";
                }
            }
            // Unlike the book type grid call, the trailing arguments are left out here.
            mGridGenrater.Generate(ColumnCaption, FieldName, AllowEditing, ColumnWidth, ColumnType, IsFocus, search.GridControl);
        }
        List<ModCourierSC> _Courier = new List<ModCourierSC>();
        /// <summary>
        /// The courier grid's rows. CreateRow, import and refresh fill it, validated() checks it
        /// and FunctSave uploads it.
        /// </summary>
        List<ModCourierGridSC> _GridCourier = new List<ModCourierGridSC>();
        /// <summary>
        /// Client master rows from the last GetMainClient reply, used by import matching and the
        /// client lookup.
        /// </summary>
        List<getClientlisttable> _MainClientDeatails = new List<getClientlisttable>();
        List<_statuscombo> _Status = new List<_statuscombo>();
        private void CreateRow()
        {
            // A new row is added only when the header and every existing non-deleted row pass
            // validated(). A row still numbered 0 therefore blocks adding another until it is
            // filled in.
            if (!validated()) return;
            // A non-null List source means rows already exist. The new row continues from the last
            // one: after an import sorted as 1001, 1005, the new row gets 1006 and copies the
            // contents and SMS message of the 1005 row.
            List<ModCourierGridSC> lcOrder = grdCourier.ItemsSource as List<ModCourierGridSC>;
            if (lcOrder != null)
            {
                _GridCourier.Add(new ModCourierGridSC
                {
                    CCOURIERCODE = ctxtCourcode.Text,
                    CCOURIERNAME = ctxtCourName.Text,
                    NDOCUMENTNUMBER = lcOrder.Last().NDOCUMENTNUMBER + 1,
                    DCOURIERDATE = dtDispatch.DateTime,
                    CDOCUMENTCONTENTS = lcOrder.Last().CDOCUMENTCONTENTS,
                    CCOURIERSTATUS = "G",
                    CSMSMESSAGE = lcOrder.Last().CSMSMESSAGE,
                    CPICKUPPERSON = ctxtPickupboy.Text,
                    CPICKUPMOBILENUMBER = ntxtMobile.Text,
                    OOWNCODE = string.Empty,
                    FIBSACCT = string.Empty,
                    DeleteFlag = "I"
                }); grdCourier.View.CommitEditing(); grdCourier.ItemsSource = null; grdCourier.ItemsSource = _GridCourier; tblCourier.MoveLastRow();
                grdCourier.CurrentColumn = grdCourier.Columns["NDOCUMENTNUMBER"]; grdCourier.Focus();
            }
            else
            {
                // With no grid source, the first row starts at document number 0 and takes its
                // contents from the header box. The user must then enter a positive number before
                // validated() passes.
                _GridCourier.Add(new ModCourierGridSC
                {
                    CCOURIERCODE = ctxtCourcode.Text,
                    CCOURIERNAME = ctxtCourName.Text,
                    NDOCUMENTNUMBER = 0,
                    DCOURIERDATE = dtDispatch.DateTime,
                    CDOCUMENTCONTENTS = ctxtCourCont.Text,
                    CCOURIERSTATUS = "G",
                    CSMSMESSAGE = string.Empty,
                    CPICKUPPERSON = ctxtPickupboy.Text,
                    CPICKUPMOBILENUMBER = ntxtMobile.Text,
                    OOWNCODE = string.Empty,
                    FIBSACCT = string.Empty,
                    DeleteFlag = "I"
                }); grdCourier.View.CommitEditing(); grdCourier.ItemsSource = null; grdCourier.ItemsSource = _GridCourier; tblCourier.MoveLastRow();
                grdCourier.CurrentColumn = grdCourier.Columns["NDOCUMENTNUMBER"]; grdCourier.Focus();
            }
        }
        bool validated()
        {
            // Checks the header, then every row not flagged "D", and reports only the first
            // failure in this order: document number above 0, client code, a resolved client name
            // (FIBSACCT), document contents. Each failure moves the current column to the matching
            // field.
            if (string.IsNullOrEmpty(ctxtCourcode.Text)) { MessageHelper.Show("Courier Code cannot be left empty", "Courier Code", ctxtCourcode); return false; }
            else if (string.IsNullOrEmpty(ctxtPickupboy.Text)) { MessageHelper.Show("Pick Up Boy name cannot be left empty", "Pick Up Boy", ctxtPickupboy); return false; }
            else
            {
                List<ModCourierGridSC> liError = _GridCourier.Where(row => row.NDOCUMENTNUMBER <= 0 && row.DeleteFlag != "D").ToList();
                if (liError.Count > 0)
                {
                    MessageHelper.Show("Courier Document number cannot be less than or Equal to Zero", "Documnet # Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["NDOCUMENTNUMBER"];
                    return false;
                }
                liError = _GridCourier.Where(row => string.IsNullOrEmpty(row.OOWNCODE) && row.DeleteFlag != "D").ToList();
                if (liError.Count > 0)
                {
                    MessageHelper.Show("Client Code cannot be Left Empty", "Client Code Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["OOWNCODE"];
                    return false;
                }
                // An empty FIBSACCT means the client code was typed but never matched in the
                // client master.
                liError = _GridCourier.Where(row => string.IsNullOrEmpty(row.FIBSACCT) && row.DeleteFlag != "D").ToList();
                if (liError.Count > 0)
                {
                    MessageHelper.Show("Client Code Does not exist in the Client Master", "Client Code Problem", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["FIBSACCT"];
                    return false;
                }
                liError = _GridCourier.Where(row => string.IsNullOrEmpty(row.CDOCUMENTCONTENTS) && row.DeleteFlag != "D").ToList();
                if (liError.Count > 0)
                {
                    MessageHelper.Show("Document Content cannot be Left Empty", "Document Content", grdCourier);
                    grdCourier.CurrentColumn = grdCourier.Columns["CDOCUMENTCONTENTS"];
                    return false;
                }
                return true;
            }
        }
        void mClient_getCourierGridDetailsCompleted(object sender, getCourierGridDetailsCompletedEventArgs e)
        {
            // Detaches from the current client first, so the next refresh on a new client does not
            // run this handler twice.
            mClient.getCourierGridDetailsCompleted -= new EventHandler<getCourierGridDetailsCompletedEventArgs>(mClient_getCourierGridDetailsCompleted);
            List<ListContainer> lcListType = null;
            search.GridControl.ShowLoadingPanel = IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
            {
                // Once rows are loaded, the header is locked and only Save stays enabled, so the
                // rows stay tied to the courier and date that fetched them.
                BtnEnableDisable(false, true, false);
                EnabledControls(false);
                cboStatus.ItemsSource = _Status;
                _GridCourier = DeCompressor.Execute<List<ModCourierGridSC>>(lcListType[0].ListItem);
                if (_GridCourier.Count > 0 && _GridCourier != null)
                {
                    grdCourier.ItemsSource = _GridCourier;
                    grdCourier.Focus();
                    grdCourier.CurrentColumn = grdCourier.Columns["NDOCUMENTNUMBER"];
                }
                else
                {
                    // If nothing was saved for that courier and date, a first blank row is created
                    // at once. The header was already checked by FunctRefresh.
                    CreateRow();
                }
            }
        }
        void mClient_getScripCodedetailsCompleted(object sender, getScripCodedetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // A reply that arrives after the control started closing is ignored, except for
            // clearing the loading flag.
            if (isClosing) { return; }
            mClient.getScripCodedetailsCompleted -= new EventHandler<getScripCodedetailsCompletedEventArgs>(mClient_getScripCodedetailsCompleted);
            List<ListContainer> lcListType = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
            {
                // Applies the role data returned with the reply to btnBasic.
                Helper.RoleButton(btnBasic, e.RoleButton);
                _ScripCode = DeCompressor.Execute<List<ScripCodeSC>>(lcListType[0].ListItem);
                if (_ScripCode != null && _ScripCode.Count > 0)
                {
                    // The pager is sized by the server's total count, not by the rows returned.
                    // Its current position and text come from the first row's NROWNUMBER.
                    MaxRecordNumber = e.Count;
                    myPager.InitializePager(MaxRecordNumber);
                    myPager._CurrRec = Convert.ToInt32(_ScripCode.FirstOrDefault().NROWNUMBER);
                    myPager.TxtTop.Text = Convert.ToString(_ScripCode.FirstOrDefault().NROWNUMBER);
                    LayoutRoot.DataContext = _ScripCode[0];
                    // With a scrip code shown, a second request fetches that scrip's book type
                    // rows and the list of brokerage book types. This chains details, then book
                    // types, for every record load.
                    if (!string.IsNullOrEmpty(ctxtScripcode.Text))
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getScripexbooktypeCompleted += new EventHandler<getScripexbooktypeCompletedEventArgs>(mClient_getScripexbooktypeCompleted);
                        mClient.getScripexbooktypeAsync(ctxtScripcode.Text.Trim());
                        IsLoading = true;
                    }
                }
            }
        }
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Only an item whose state reads "Uploaded" is sent on. The service is then called
            // with the stored item's name for the active option.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName.Equals("brCompanyGro33"))
                {
                    mClient.ScripexbooktypeaddCompleted += new EventHandler<ScripexbooktypeaddCompletedEventArgs>(mClient_ScripexbooktypeaddCompleted);
                    mClient.ScripexbooktypeaddAsync(ctxtScripcode.Text, e.ItemInfo.Name);
                }
                if (OptionName.Equals("brDayToDay1547"))
                {
                    mClient.InsertUpCorierDispatchAsync(e.ItemInfo.Name);
                    mClient.InsertUpCorierDispatchCompleted += new EventHandler<InsertUpCorierDispatchCompletedEventArgs>(mClient_InsertUpCorierDispatchCompleted);
                }
            }
        }
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Clears the loading state and rolls back btnBasic's transaction for the book type
            // option, then shows the upload error.
            IsLoading = false;
            if (OptionName.Equals("brCompanyGro33")) { btnBasic.CancelTransaction(); }
            MessageHelper.Show(e.Message);
        }
        void mClient_InsertUpCorierDispatchCompleted(object sender, InsertUpCorierDispatchCompletedEventArgs e)
        {
            // On success the courier form is reset through FillData for the next dispatch.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record Updated Successfully.", "Updation", ctxtCourcode);
                FillData(null, false);
            }
        }
        void mClient_ScripexbooktypeaddCompleted(object sender, ScripexbooktypeaddCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The message uses the state set when Add or Edit was pressed, for example "Record
                // Updated Successfully.".
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Company Book Type Updation", ctxtScripcode);
                if (Convert.ToString(CurrCRUDState) != "Inserted")
                {
                    // After an edit the transaction is committed and record 1 is reloaded with
                    // paging on again. After an insert the transaction is cancelled and the form
                    // is cleared by AddFunction for the next scrip.
                    btnBasic.CommitTransaction();
                    FillData(1, false);
                    myPager.IsEnabled = true;
                }
                else
                {
                    btnBasic.CancelTransaction();
                    AddFunction();
                }

            }
            else
            {
                btnBasic.CancelTransaction();
                ctxtScripcode.Focus();
            }
        }
        void mClient_getScripexbooktypeCompleted(object sender, getScripexbooktypeCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getScripexbooktypeCompleted -= new EventHandler<getScripexbooktypeCompletedEventArgs>(mClient_getScripexbooktypeCompleted);
            List<ListContainer> lcListType = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
            {
                // The reply holds two lists: index 0 is the scrip's book type rows and index 1 the
                // brokerage book types. _BookTyp is replaced even when no book type rows come
                // back.
                _CompanyBk = DeCompressor.Execute<List<CompanyBookTypSC>>(lcListType[0].ListItem);
                _BookTyp = DeCompressor.Execute<List<Booktype>>(lcListType[1].ListItem);
                if (_CompanyBk != null && _CompanyBk.Count > 0)
                {
                    // Unbinding before rebinding makes the grid pick up the new list instance.
                    grdCompBooktyp.ItemsSource = null;
                    grdCompBooktyp.ItemsSource = _CompanyBk;
                    grdCompBooktyp.RefreshData();
                    grdCompBooktyp.CurrentItem = grdCompBooktyp.Columns[0];
                }
            }
        }
        void mClient_getCouriermasterdaytodayCompleted(object sender, getCouriermasterdaytodayCompletedEventArgs e)
        {
            mClient.getCouriermasterdaytodayCompleted -= new EventHandler<getCouriermasterdaytodayCompletedEventArgs>(mClient_getCouriermasterdaytodayCompleted);
            List<ListContainer> lcListType = null;
            search.GridControl.ShowLoadingPanel = IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
            {
                _Courier = DeCompressor.Execute<List<ModCourierSC>>(lcListType[0].ListItem);
                // "SearchWindow" replies fill the search grid. An empty result still clears it,
                // shows a message and returns.
                if (e.UserState.ToString() == "SearchWindow")
                {
                    if (_Courier.Count > 0)
                    {
                        search.ItemsSource = _Courier;
                    }
                    else
                    {
                        search.ItemsSource = _Courier;
                        MessageHelper.Show("No data found", "Data", ctxtCourcode);
                        return;
                    }
                }
                if (e.UserState.ToString() == "LostF")
                {
                    // "LostF" replies look for an exact trimmed courier code. If found, its name
                    // fills the header and focus moves to the dispatch date. If not found, both
                    // code and name are cleared.
                    var name = (from x in _Courier where x.CCOURIERCODE.Trim() == ctxtCourcode.Text.Trim() select x.CCOURIERNAME).FirstOrDefault();
                    if (string.IsNullOrEmpty(name))
                    {
                        MessageHelper.Show("Courier Code does not exist", "Courier Code Problem", ctxtCourcode);
                        ctxtCourcode.Text = ctxtCourName.Text = string.Empty;
                        return;
                    }
                    else
                    {
                        ctxtCourName.Text = name;
                        dtDispatch.Focus();
                        name = string.Empty;
                    }
                }
            }
        }
        void mClient_GetMainClientCompleted(object sender, GetMainClientCompletedEventArgs e)
        {
            mClient.GetMainClientCompleted -= new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
            List<ListContainer> lcListType = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
            {
                _MainClientDeatails = DeCompressor.Execute<List<getClientlisttable>>(lcListType[0].ListItem);
                // "ClientSerch" replies fill the client lookup window; "ClientLost" replies
                // resolve the code typed into the focused courier row.
                if (e.UserState.Equals("ClientSerch"))
                {
                    search.GridControl.ShowLoadingPanel = false;
                    if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                    {
                        search.ItemsSource = _MainClientDeatails;
                    }
                    else
                    {
                        search.ItemsSource = _MainClientDeatails;
                        MessageHelper.Show("No data found", "No Data");
                    }
                }
                else if (e.UserState.Equals("ClientLost"))
                {
                    if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                    {
                        // Only the first match is used, and its name goes into the focused row.
                        // Focus then moves on to the contents column.
                        grdCourier.SetCellValue(grdCourier.View.FocusedRowHandle, grdCourier.Columns["FIBSACCT"], _MainClientDeatails.FirstOrDefault().FIBSACCT);
                        grdCourier.Focus();
                        grdCourier.CurrentColumn = grdCourier.Columns["CDOCUMENTCONTENTS"];
                    }
                    else
                    {
                        // Clearing FIBSACCT makes validated() reject the row as an unknown client
                        // until a valid code is entered.
                        grdCourier.SetCellValue(grdCourier.View.FocusedRowHandle, grdCourier.Columns["FIBSACCT"], string.Empty);
                        grdCourier.CurrentColumn = gcClientCode;
                        MessageHelper.Show("Client Code not found", "No Data", grdCourier);
                    }
                }
                else { }
            }
        }
        void mClient_ScripSearchCompleted(object sender, ScripSearchCompletedEventArgs e)
        {
            mClient.ScripSearchCompleted -= new EventHandler<ScripSearchCompletedEventArgs>(mClient_ScripSearchCompleted);
            List<ListContainer> lcListType = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lcListType))
            {
                _ScripCode = DeCompressor.Execute<List<ScripCodeSC>>(lcListType[0].ListItem);
                if (e.UserState.ToString() == "SearchWindow")
                {
                    if (_ScripCode.Count > 0)
                    {
                        search.ItemsSource = _ScripCode;
                    }
                    else
                    {
                        search.ItemsSource = _ScripCode;
                        MessageHelper.Show("No data found", "Data", ctxtScripcode);
                    }
                }
                if (e.UserState.ToString() == "LostF")
                {
                    // The stored code is trimmed but the typed text is not, so the match needs the
                    // exact text entered. A match sets the scrip name and loads that scrip's
                    // record by its row number.
                    var name = (from x in _ScripCode where x.CSCRIPCODE.Trim() == ctxtScripcode.Text select x.SCRIPNAME).FirstOrDefault();
                    ctxtScripName.Text = name;
                    if (string.IsNullOrEmpty(name))
                    {
                        MessageHelper.Show("Scrip Code does not exist in the Company Master", "Security Code Problem", ctxtScripcode);
                        ctxtScripcode.Text = ctxtScripName.Text = string.Empty;
                        return;
                    }
                    // FetchingRecord starts the same details-then-book-types chain that paging
                    // uses.
                    FetchingRecord(_ScripCode.FirstOrDefault().NROWNUMBER);
                }
            }
            search.GridControl.ShowLoadingPanel = IsLoading = false;
        }
        public string GetTitle()
        {
            string lcTitle = string.Empty;
            // Returns an empty title for any other option.
            if (OptionName.Equals("brCompanyGro33")) lcTitle = "Company Book Type Creation";
            else if (OptionName.Equals("brDayToDay1547")) lcTitle = "Courier Dispatch Details";
            return lcTitle;
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // Any option other than brCompanyGro33 returns the courier code box.
                if (OptionName.Equals("brCompanyGro33")) return btnBasic; else return ctxtCourcode;
            }
        }
        #endregion Company Book Type Approval
        #region Garbage Collector
        public void Dispose()
        {
            // Aborts any pending calls on the current client and detaches the named handlers from
            // it. Lists and controls are then set to null so this control holds no more references
            // to them.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.ScripSearchCompleted -= new EventHandler<ScripSearchCompletedEventArgs>(mClient_ScripSearchCompleted);
                mClient.getScripCodedetailsCompleted -= new EventHandler<getScripCodedetailsCompletedEventArgs>(mClient_getScripCodedetailsCompleted);
                mClient.ScripexbooktypeaddCompleted -= new EventHandler<ScripexbooktypeaddCompletedEventArgs>(mClient_ScripexbooktypeaddCompleted);
                mClient.ScripSearchCompleted -= new EventHandler<ScripSearchCompletedEventArgs>(mClient_ScripSearchCompleted);
                mClient.getCourierGridDetailsCompleted -= new EventHandler<getCourierGridDetailsCompletedEventArgs>(mClient_getCourierGridDetailsCompleted);
                mClient.getCouriermasterdaytodayCompleted -= new EventHandler<getCouriermasterdaytodayCompletedEventArgs>(mClient_getCouriermasterdaytodayCompleted);
                mClient.getScripexbooktypeCompleted -= new EventHandler<getScripexbooktypeCompletedEventArgs>(mClient_getScripexbooktypeCompleted);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.Closed -= new EventHandler(search_Closed);
            ctxtScripcode.LostFocus -= new RoutedEventHandler(ctxtScripcode_LostFocus);
            grdCompBooktyp.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdCompBooktyp_CurrentItemChanged);
            grdCompBooktyp.CustomColumnDisplayText -= new CustomColumnDisplayTextEventHandler(grdCompBooktyp_CustomColumnDisplayText);
            tblCompBooktyp.CellValueChanged -= new CellValueChangedEventHandler(tblCompBooktyp_CellValueChanged);
            tblCompBooktyp.ShowingEditor -= new ShowingEditorEventHandler(tblCompBooktyp_ShowingEditor);
            ScripBtn.Click -= new System.Windows.Input.MouseButtonEventHandler(ScripBtn_Click);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            _BookTyp = null; _CompanyBk = null; _Courier = null; _GridCourier = null; _MainClientDeatails = null; CurrCRUDState = null;
            grdCompBooktyp = null; tblCompBooktyp = null; search = null; ScripBtn = null;
            myPager = null; LayoutRoot = null;
            btnBasic = null;
            ActBtn = null; _Status = null;
            grdCourier = null;
            DataContext = null;
        }
        #endregion
        void search_Closed(object sender, EventArgs e)
        {
            // RadioButtonChecked is attached on each opening, so it is removed on close to stop
            // handlers piling up across searches. SearchDone is removed and re-added so it stays
            // attached. Clearing the lookup mode means the next opening must set it again.
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = null;
            btnCourClientClick = 0;
        }
        void search_SearchDone(bool completedWork)
        {
            // A confirmed pick of a scrip loads that scrip's record. A courier pick binds the
            // courier to the header, filling code and name, and focus moves to the date.
            if (completedWork)
            {
                if (OptionName.Equals("brCompanyGro33"))
                {
                    var SelectedRow = search.GridControl.SelectedItem as ScripCodeSC;
                    if (SelectedRow == null) { return; }
                    FetchingRecord(SelectedRow.NROWNUMBER);
                }
                else if (OptionName.Equals("brDayToDay1547"))
                {
                    if (btnCourClientClick == 1)
                    {
                        var SelectedRow = search.GridControl.SelectedItem as ModCourierSC;
                        if (SelectedRow == null) { return; }
                        LayoutRoot.DataContext = SelectedRow;
                        dtDispatch.Focus();
                    }
                    else if (btnCourClientClick == 2)
                    {
                        // A client pick writes the code and name into the focused courier row.
                        // This is the same pair that a typed code fills through the "ClientLost"
                        // lookup.
                        var SelectedRow = search.TableView.DataControl.SelectedItem as getClientlisttable;
                        if (SelectedRow != null)
                        {
                            grdCourier.SetCellValue(grdCourier.View.FocusedRowHandle, grdCourier.Columns["OOWNCODE"], SelectedRow.OOWNCODE);
                            grdCourier.SetCellValue(grdCourier.View.FocusedRowHandle, grdCourier.Columns["FIBSACCT"], SelectedRow.FIBSACCT);
                            grdCourier.Focus();
                            grdCourier.CurrentItem = gcCourierCont;
                        }
                    }
                }

            }
            // The mode is reset and the window hidden whether the pick was confirmed or not.
            btnCourClientClick = 0;
            search.Hide();
            search.DataContext = null;
            completedWork = false;
        }
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            search.DataContext = null;
            search.ItemsSource = null;
            string lcWhereClause = string.Empty;
            // The radio button's content is the filter: "All", "0-9", "Refresh" or a leading
            // letter. For scrips, "B" gives " where ScripName like 'B%' ". "0-9" selects names
            // whose first character's ASCII code is outside 65 to 90, the uppercase A to Z.
            string radioContent = ((sender as ContentControl).Content.ToString());
            mClient = ServiceFactory.CreateMasterClient();
            if (OptionName.Equals("brCompanyGro33"))
            {
                if (radioContent != "Refresh")
                {
                    if (radioContent == "All")
                        lcWhereClause = string.Empty;
                    else if (radioContent == "0-9")
                        lcWhereClause = " where (ascii(substr(ScripName, 1,1)) < 65 or ascii(substr(ScripName, 1,1)) > 90) ";
                    else
                        lcWhereClause = lcWhereClause + " where ScripName like '" + radioContent + "%' ";
                    mClient.ScripSearchCompleted += new EventHandler<ScripSearchCompletedEventArgs>(mClient_ScripSearchCompleted);
                    mClient.ScripSearchAsync(lcWhereClause, "SearchWindow");
                }
                else
                {
                    if (radioContent == "All")
                        lcWhereClause = string.Empty;
                    mClient.ScripSearchCompleted += new EventHandler<ScripSearchCompletedEventArgs>(mClient_ScripSearchCompleted);
                    mClient.ScripSearchAsync(lcWhereClause, "SearchWindow");
                }
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                // For couriers the radio content goes to the service as-is with "Search" mode, and
                // "All" becomes an empty filter.
                if (btnCourClientClick.Equals(1))
                {
                    if (radioContent == "All")
                        radioContent = string.Empty;
                    mClient.getCouriermasterdaytodayCompleted += new EventHandler<getCouriermasterdaytodayCompletedEventArgs>(mClient_getCouriermasterdaytodayCompleted);
                    mClient.getCouriermasterdaytodayAsync("Search", radioContent, "SearchWindow");
                }
                else if (btnCourClientClick.Equals(2))
                {
                    // For clients, the letter and "0-9" filters are "and" clauses appended to the
                    // server query, and they also leave out accounts whose Fibstype is Bank or
                    // Cash. "Refresh" sends no filter, and "Confirm" starts no request.
                    if (radioContent != "Refresh" && radioContent != "Confirm")
                    {
                        if (radioContent == "All")
                            lcWhereClause = string.Empty;
                        else if (radioContent == "0-9")
                            lcWhereClause = " and (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        else
                            lcWhereClause = lcWhereClause + " and FIBSACCT like '" + radioContent + "%' and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        mClient.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);

                        mClient.GetMainClientAsync(lcWhereClause, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    if (radioContent == "Refresh")
                    {
                        if (radioContent == "All")
                            lcWhereClause = string.Empty;
                        mClient.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClient.GetMainClientAsync(lcWhereClause, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
            }
            search.GridControl.ShowLoadingPanel = true;
        }
        /// <summary>
        /// Lookup mode for the search window: 0 none, 1 courier (ScripBtn_Click), 2 client
        /// (ButtonInfo_Click).
        /// </summary>
        private int btnCourClientClick = 0;
        void ScripBtn_Click(object sender, RoutedEventArgs e)
        {
            // The old code and name are cleared before searching, so a cancelled search leaves the
            // header empty.
            if (OptionName.Equals("brCompanyGro33"))
            {
                ctxtScripcode.Text = ctxtScripName.Text = string.Empty;
            }
            else if (OptionName.Equals("brDayToDay1547"))
            {
                btnCourClientClick = 1;
                ctxtCourcode.Text = ctxtCourName.Text = string.Empty;
            }
            SearchGridColumnGenerator();
            // Detached again in search_Closed after the window closes.
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
        }
        //Page Number Changed Event Args 
        //return : void
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            // Remembers the page so Cancel can return to it, then loads that record.
            CurrentRecordNumber = e.NewValue;
            FetchingRecord(CurrentRecordNumber);
        }
        #region NewRow handling - Custom and ShoWing Editor -- Event
        void tblCompBooktyp_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Editing is refused while btnBasic is in no form state.
            var obj = e.Row as CompanyBookTypSC;
            if (obj == null) { return; }
            if (btnBasic.CurrFormState == FormStates.None) { e.Cancel = true; } else
            {
                // For the brokerage book column, editing is also refused when the book does not
                // exist or when the row's cbookequalbrokerage flag is "Y". A Cancel set by the
                // first check stays set even if the else branch then loads the combo.
                if (e.Column.FieldName.Equals("cBrokbooktype") && obj.nBookexist == 0) { e.Cancel = true; }
                if (e.Column.FieldName.Equals("cBrokbooktype") && obj.cbookequalbrokerage == "Y") { e.Cancel = true; }  //No New books for Exchange == Brokerage
                else
                {
                    // Loads the combo with the book types of this row's trimmed exchange code
                    // before the editor opens.
                    var objs = _BookTyp.Where(x => x.Code == obj.cExchcode.Trim()).OrderBy(x => x.BookType).ToList();
                    cboBrokBooktyp.ItemsSource = objs;
                }
            }
        }
        #endregion
        /// <summary>
        /// False right after a row is flagged deleted, so leaving that row skips validation in
        /// grdCompBooktyp_CurrentItemChanged. Adding, restoring and key-driven row creation set it
        /// back to true.
        /// </summary>
        bool InsDelRow = true;
        private void ButtonInfo_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Opens the search window in client mode. The pick is written into the focused courier
            // row.
            btnCourClientClick = 2;
            SearchGridColumnGenerator();
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
        }

        private void pDeleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            var lcSelRow = grdCourier.SelectedItem as ModCourierGridSC;
            // Deleting only flags the row "D". It stays in _GridCourier and is still uploaded on
            // save, while validated() and the row checks skip it.
            if (lcSelRow == null) { return; }
            else { lcSelRow.DeleteFlag = "D"; InsDelRow = false; }
        }

        private void grdCourier_PreviewKeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (grdCourier.ItemsSource == null) { return; }
            // Pressing Tab or Enter in the last visible column appends a new row through
            // CreateRow.
            if (grdCourier.CurrentColumn.VisibleIndex == tblCourier.VisibleColumns.Count - 1 && (e.Key == System.Windows.Input.Key.Tab || e.Key == System.Windows.Input.Key.Enter))
            {
                CreateRow();
                InsDelRow = true;
            }
        }

        private void pAddRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            InsDelRow = true;
            CreateRow();
        }

        private void pRestoreItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            var lcSelRow = grdCourier.SelectedItem as ModCourierGridSC;
            // Restoring sets the flag back to "I", so the row is validated and saved again like
            // any other row.
            if (lcSelRow == null) { return; }
            else { lcSelRow.DeleteFlag = "I"; InsDelRow = true; }
        }
    }
}
