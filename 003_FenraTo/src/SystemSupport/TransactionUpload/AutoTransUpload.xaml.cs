/*
 * Runs a trade-file upload screen built on WPF and DevExpress grids. Settlement rows are loaded
 * for a transaction date, files are chosen and uploaded per selected row, and the selection is
 * sent to the system-support service; each returned trade list becomes a response tab where failed
 * trades can get a new client code, net rate or split quantity before saving. The constructor sets
 * up one of the option codes brImpindfile2328, braddonpart21999 or braddonpart21839, or takes a
 * preloaded list that is imported at once. All uploads go through objUploader, and OptionName
 * tells the shared completion handler which service call to make next. ExchBokSet is kept in the
 * same order as the response tabs, so every call that works by tab index reads the exchange,
 * operation and book type of the visible tab.
 */
#region Using
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.LDErrorWriter;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Controls;
using System.IO;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Core;
using System.Globalization;
using AppControls;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Core.Native;
using Model;
using FenraTo.SystemSupport;
using FenraTo.SystemSupportProxy;
using System.Windows.Input;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using System.Windows.Threading;
#endregion Using
namespace FenraTo.SystemSupport.TransactionUpload
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    #region Partial Class

    public partial class AutoTransUpload : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Uploader for the serialized selection or edited rows. ImportClick, SaveData and
        /// UpdateClientNameWithNetRate each replace it with a new instance, and
        /// objUploader_FileUploadCompleted decides what to do next from OptionName.
        /// </summary>
        private Uploader objUploader;
        int tnAngleSelection = 0;
        /// <summary>
        /// tnDatasessionid, tnSettleNo, tcExchCode and tcBookType are passed unchanged to
        /// getSettlementmasterAsync by FillExchangeDetails; nothing here assigns them after they
        /// are initialised.
        /// </summary>
        int tnDatasessionid = 0;
        int tnSettleNo = 0;
        string tcExchCode = string.Empty;
        string tcBookType = string.Empty;
        /// <summary>
        /// Starts as the constructor's option code. Just before each upload it is overwritten with
        /// "Import", "SaveData" or "FindReplace", and objUploader_FileUploadCompleted branches on
        /// that value, so it must be set before StartUpload is called.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Name of the last upload: a new GUID plus ".txt", with the client code and grid name in
        /// front for find-replace uploads. The import completion asks the service for the same name
        /// with ".txt" replaced by ".xml".
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// When true, btnUploader_Click reads the chosen file locally as fixed-width records into
        /// dgAutoResponse instead of uploading it.
        /// </summary>
        bool lcSrilanka = false;
        /// <summary>
        /// Option code kept unchanged for the life of the screen. Unlike OptionName it is never
        /// overwritten, so CLearClick, CrudCall, callOptionHistory and the completion handlers can
        /// compare against it at any time.
        /// </summary>
        private string _OptionType = string.Empty;
        /// <summary>
        /// Settlement row behind each response tab, in tab order: entry k describes tab k.
        /// CallNetRate, CheckClientCodeExistance, ShowFindReplaceWindow, SplitData and the save and
        /// find-replace completions all index it with tbAutoUploadResponse.SelectedIndex, so it
        /// must be cleared and refilled together with the tabs.
        /// </summary>
        List<ModSettleExchMast> ExchBokSet = new List<ModSettleExchMast>();
        /// <summary>
        /// All settlement rows bound to grdClTrnUplod. They come either from
        /// loSrv_getSettlementmasterCompleted or from the constructor's preloaded list. ImportClick
        /// and the import completion take the rows with NSelect set from this list, and the import
        /// completion writes response messages and record counts back into it.
        /// </summary>
        public List<ModSettleExchMast> _AutoTranUpload = new List<ModSettleExchMast>();
        List<ModAutoUploadSriResponse> _ModAutoUploadSriResponse = null;
        /// <summary>
        /// Rows that had NSelect set when ImportClick last ran; these are the rows serialized and
        /// uploaded for import.
        /// </summary>
        public List<ModSettleExchMast> loSelect = null;
        /// <summary>
        /// Client search dialog used outside the auto-trade title. Its Closed and SearchDone
        /// handlers are attached in InitalizedData, and RadioButtonChecked is attached before each
        /// ShowDialog.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        FindReplace gcFindReplace = new FindReplace();
        string lcFindSearch = string.Empty;
        string tcMnuOptionName = string.Empty;
        /// <summary>
        /// Rights flags from the settlement load (e.SaveButton). SaveButton gates Save for the
        /// auto-trade title; ImportButton gates the other two titles. btnUploader_Click passes both
        /// to EnableDisable.
        /// </summary>
        bool SaveButton = false;
        bool ImportButton = false;
        private Uploader oUpload = null;

        #endregion Variables

        #region Declaration

        /// <summary>
        /// Service clients. loSrv is recreated for each settlement or net-rate request, and its
        /// completion handler removes itself, so every request has exactly one live subscription.
        /// </summary>
        SystemSupportServiceClient loSrv = null;
        SystemSupportServiceClient loWebServer = null;
        DayToDayServiceClient loWebSrv = null;
        AddonServiceClient mOptionHistory = null;
        string strImportRoleName = string.Empty;
        string strRoleName = string.Empty;
        /// <summary>
        /// Response row picked by F2, by a double-click or by CommandFindRepl.
        /// ShowFindReplaceWindow and CheckClientCodeExistance read its scrip, side, rate and
        /// quantity.
        /// </summary>
        ModAutoUploadResponse _AutoTranSelectedRow = null;
        #endregion Declaration

        #region Constructor
        /// <summary>
        /// Sets up the screen for OptionType, then wires toolbar actions, the shortcut list and the
        /// initial data, in that order. ShortCutBind reads Crud.ShowSave and Crud.ShowSearch, so
        /// the switch must change them first. A non-null lstAutoTrade must hold at least one row,
        /// because its first element supplies ZoomOpt and the transaction date.
        /// </summary>
        public AutoTransUpload(string OptionType, List<ModSettleExchMast> lstAutoTrade = null, string cExchcode = null, string cOperation = null)
        {
            InitializeComponent();
            OptionName = _OptionType = OptionType;
            // Option codes other than the three handled here leave the title and role names empty
            // and change no columns.
            switch (OptionType.Trim())
            {
                case "brImpindfile2328":
                    tcMnuOptionName = "Auto Trade Upload";
                    strRoleName = "AUTOTRADEUPLOAD";
                    // CurrentCompany.sysDate must be in dd/MM/yyyy form; ParseExact throws a
                    // FormatException for any other layout.
                    dtTransactionDate.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    vwClTrnUpload.ShowTotalSummary = true;
                    // AllowInfiniteGridSize is a static DevExpress setting, so setting it here
                    // affects every DevExpress data control in the process, not only this screen.
                    DevExpress.Xpf.Grid.DataControlBase.AllowInfiniteGridSize = true;
                    layTimeFlip.Visibility = Visibility.Visible;
                    lytGrpRecordInfo.Visibility = Visibility.Visible;
                    colTotalRecord.Visible = true;
                    colSuccessRecord.Visible = true;
                    colFailedRecord.Visible = true;
                    LayGrp.Visibility = Visibility.Collapsed;
                    // These three handlers are attached only for this option, which is why Dispose
                    // detaches them only when the title is "Auto Trade Upload".
                    dgvwAutoResponse.PreviewKeyPressed += dgvwAutoResponse_PreviewKeyPressed;
                    dgvwAutoResponse.RowDoubleClick += dgvwAutoResponse_RowDoubleClick;
                    vwClTrnUpload.RowDoubleClick += vwClTrnUpload_RowDoubleClick;

                    // Fixes the column order of the settlement grid: selection box first, then
                    // exchange and book columns, then file, response and count columns.
                    SelectRow.VisibleIndex = 0;
                    cExchBook.VisibleIndex = 1;
                    cBookType.VisibleIndex = 2;
                    cSettlementNo.VisibleIndex = 3;
                    cFileType.VisibleIndex = 4;
                    CFileName.VisibleIndex = 5;

                    ResponseMessage.VisibleIndex = 6;
                    colMemberCode.VisibleIndex = 7;
                    colTotalRecord.VisibleIndex = 8;
                    colSuccessRecord.VisibleIndex = 9;
                    colFailedRecord.VisibleIndex = 10;

                    // Requests the firm settings without waiting; the reply sets tnMaxbrokallowed,
                    // which the net-rate check in dgView_CellValueChanged uses. Until the reply
                    // arrives that limit is 0.
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.GetfirmBehaviourCompleted += loWebSrv_GetfirmBehaviourCompleted;
                    loWebSrv.GetfirmBehaviourAsync(null);

                    if (lstAutoTrade == null)
                    {
                        // With an exchange code, the operation column is shown and Exchange
                        // becomes the auto-filter value on CEXCHANGE once
                        // loSrv_getSettlementmasterCompleted has bound the rows.
                        if (!string.IsNullOrWhiteSpace(cExchcode))
                        {
                            Exchange = cExchcode;
                            grdClTrnUplod.Columns["COPERATION"].Visible = true;
                            grdClTrnUplod.Columns["COPERATION"].VisibleIndex = 2;
                        }
                        else
                        {
                            // vwClTrnUpload_ShowingEditor is attached only in this plain mode,
                            // where neither a preloaded list nor an exchange code was given.
                            vwClTrnUpload.ShowingEditor += vwClTrnUpload_ShowingEditor;
                        }
                    }
                    else
                    {
                        // The date is locked because preloaded rows carry their own DTRANDATE, and
                        // the import completion reads the date from the first row.
                        dtTransactionDate.IsEnabled = false;
                        // The first row's OPTIONNAME picks the preload mode: "brAddonUtili1271"
                        // gives NSESQUAREOFFFILE, "brexpindfl2473" gives SHORTTRADEFILE,
                        // "brexpindfl2367" gives ClOSEOUTFILE, "brAddonUtili1141" gives
                        // BSEODDLOTClOSEOUT, and any other value gives NSEAUCFILE. Each branch
                        // binds the same list and date.
                        if (lstAutoTrade[0].OPTIONNAME == "brAddonUtili1271")
                        {
                            grdClTrnUplod.ItemsSource = null;
                            grdClTrnUplod.ItemsSource = lstAutoTrade;
                            dtTransactionDate.DateTime = lstAutoTrade[0].DTRANDATE;
                            ZoomOpt = "NSESQUAREOFFFILE";
                            _AutoTranUpload = lstAutoTrade;

                        }
                        else if (lstAutoTrade[0].OPTIONNAME == "brexpindfl2473")
                        {
                            grdClTrnUplod.ItemsSource = null;
                            grdClTrnUplod.ItemsSource = lstAutoTrade;
                            dtTransactionDate.DateTime = lstAutoTrade[0].DTRANDATE;
                            ZoomOpt = "SHORTTRADEFILE";
                            _AutoTranUpload = lstAutoTrade;
                        }
                        else if (lstAutoTrade[0].OPTIONNAME == "brexpindfl2367")
                        {
                            grdClTrnUplod.ItemsSource = null;
                            grdClTrnUplod.ItemsSource = lstAutoTrade;
                            dtTransactionDate.DateTime = lstAutoTrade[0].DTRANDATE;
                            ZoomOpt = "ClOSEOUTFILE";
                            _AutoTranUpload = lstAutoTrade;
                        }
                        else if (lstAutoTrade[0].OPTIONNAME == "brAddonUtili1141")
                        {
                            grdClTrnUplod.ItemsSource = null;
                            grdClTrnUplod.ItemsSource = lstAutoTrade;
                            dtTransactionDate.DateTime = lstAutoTrade[0].DTRANDATE;
                            ZoomOpt = "BSEODDLOTClOSEOUT";
                            _AutoTranUpload = lstAutoTrade;
                        }
                        else
                        {
                            grdClTrnUplod.ItemsSource = null;
                            grdClTrnUplod.ItemsSource = lstAutoTrade;
                            dtTransactionDate.DateTime = lstAutoTrade[0].DTRANDATE;
                            ZoomOpt = "NSEAUCFILE";
                            _AutoTranUpload = lstAutoTrade;
                        }

                        // Makes every setup column read-only, so preloaded rows cannot change
                        // before the automatic ImportClick at the end of the constructor.
                        grdClTrnUplod.Columns["NSelect"].AllowEditing = grdClTrnUplod.Columns["CEXCHANGE"].AllowEditing = grdClTrnUplod.Columns["CBOOKTYPE"].AllowEditing =
                            grdClTrnUplod.Columns["NSETTLEMENTNO"].AllowEditing = grdClTrnUplod.Columns["CFILETYPE"].AllowEditing = grdClTrnUplod.Columns["CFILENAME"].AllowEditing = DefaultBoolean.False;
                    }
                    break;
                case "braddonpart21999"://Omnesys Files Import in Addon Utilities Module
                case "braddonpart21839":
                    // The two addon options share this setup and differ only in the title and role
                    // names chosen below.
                    Crud.ShowFindRepl = false;
                    dtTransactionDate.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (OptionType.Trim() == "braddonpart21999")
                    {
                        tcMnuOptionName = "Omnesys Trade File";
                        strImportRoleName = "OMNESYSTRADEFILE";
                        strRoleName = "OMNESYSTRADEFILE";
                    }
                    else if (OptionType.Trim() == "braddonpart21839")
                    {
                        tcMnuOptionName = "Passive Trades Upload";
                        strImportRoleName = "BSEPASSIVEORDERS";
                        strRoleName = "BSEPASSIVEORDERS";
                    }
                    // The date field is relabelled for these options; it still drives
                    // FillExchangeDetails and the history entry.
                    liTransDate.Label = "Data Download Date";


                    LayGrp.Visibility = Visibility.Collapsed;
                    vwClTrnUpload.ShowTotalSummary = false;
                    lytGrpRecordInfo.Visibility = Visibility.Collapsed;
                    colTotalRecord.Visible = false;
                    colSuccessRecord.Visible = false;
                    colFailedRecord.Visible = false;
                    grdClTrnUplod.Columns["CFILETYPE"].Visible = false;
                    // Hiding Save and Search here also keeps them out of the shortcut list,
                    // because ShortCutBind runs afterwards and checks these flags.
                    Crud.ShowSave = false;
                    Crud.ShowSearch = false;
                    break;
            }
            // The base control needs Crud as its action control before CrudCall assigns the
            // toolbar delegates.
            this._CurrActionControl = Crud;
           
            CrudCall();
            RolesFlipInitalized();
            InitalizedData();
            // Preloaded modes skip the date-driven load in InitalizedData, so the import starts at
            // once on the rows already bound to the grid.
            if (ZoomOpt == "NSEAUCFILE" || ZoomOpt == "SHORTTRADEFILE" || ZoomOpt == "ClOSEOUTFILE" || ZoomOpt == "BSEODDLOTClOSEOUT" || ZoomOpt == "NSESQUAREOFFFILE")
            {
                ImportClick();
            }
            Crud.EnableButton( ButtonType.Notify, true);
            ((DXTabItem)TabControl.Items[0]).Header = this.Title;
        }

        /// <summary>
        /// A double-click on the file-name cell of the focused row runs the file upload again for
        /// that row; the handler does not use its null arguments.
        /// </summary>
        private void vwClTrnUpload_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (grdClTrnUplod.GetFocusedRow() != null && grdClTrnUplod.CurrentColumn.FieldName == "CFILENAME")
            {
                btnUploader_Click(null, null);
            }
        }

        #endregion Constructor

        #region Methods
		#region public methods
        public string GetTitle()
        {
            return tcMnuOptionName;
        }
        public Control DefaultFocusableControl
        {
            get { return dtTransactionDate; }
        }

        /// <summary>
        /// Removes handlers before aborting the clients and clearing fields, so a completion raised
        /// later does not run against cleared fields. After this call the control cannot be used
        /// again, because nearly every handler reads fields that are set to null here.
        /// </summary>
        public void Dispose()
        {

            if (loWebServer != null)
            {
                loWebServer.GetClAuotTrdUploadCompleted -= loWebServer_GetClAuotTrdUploadCompleted;
                loWebServer.UpdateClientNameWithNetRateCompleted -= loWebServer_UpdateClientNameWithNetRateCompleted;
                loWebServer.Abort();
                loWebServer = null;
            }
            if (loSrv != null)
            {
                loSrv.getSettlementmasterCompleted -= loSrv_getSettlementmasterCompleted;
                loSrv.fn_getclientnetrateCompleted -= loSrv_fn_getclientnetrateCompleted;
                loSrv.Abort();
                loSrv = null;
            }
            gcUds.Closed -= new EventHandler(gcUds_Closed);
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
            grdClTrnUplod.CurrentItemChanged -= grdClTrnUplod_CurrentItemChanged;
            vwClTrnUpload.CellValueChanged -= vwClTrnUpload_CellValueChanged;
            vwClTrnUpload.ShowingEditor -= vwClTrnUpload_ShowingEditor;
            vwClTrnUpload.FocusedRowChanged -= vwClTrnUpload_FocusedRowChanged;
            gcFindReplace.ConfirmChecked -= new EventHandler(gcFindReplace_ConfirmChecked);
            dtTransactionDate.Validate -= dtTransactionDate_Validate;
            btnCheckClientCode.Click -= new System.Windows.RoutedEventHandler(btnCheckClientCode_Click);
            // The response-grid handlers were attached only for the auto-trade title, so they are
            // detached only then.
            if (tcMnuOptionName == "Auto Trade Upload")
            {
                dgvwAutoResponse.PreviewKeyPressed -= dgvwAutoResponse_PreviewKeyPressed;
                dgvwAutoResponse.RowDoubleClick -= dgvwAutoResponse_RowDoubleClick;
            }
            //Release Objects
            ExchBokSet = null;
            _AutoTranUpload = null;
            OptionName = null;
            // A single chained assignment sets all these strings to null.
            _OptionType = lcXmlFileName = tcBookType = tcExchCode = lcFindSearch = tcMnuOptionName = Exchange =
                    ZoomOpt = strRoleName = strImportRoleName = tcMnuOptionName = null;
            _ModAutoUploadSriResponse = null;
            loSelect = null;
            ((DataControlBase)gcUds.GridControl).ItemsSource = null;
            gcUds.GridControl.Columns.Clear();
            gcUds = null;
            gcFindReplace = null;
            // Detaching first means a late upload event from the last uploader cannot reach this
            // control.
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.ItemsSource = null;
                objUploader.Items.Clear();
                objUploader = null;
            }
            SaveButton = ImportButton = false;
            _AutoTranSelectedRow = null;
            // From here the UI element references are dropped as well.
            dtTransactionDate = null;
            txtTotalRecord = txtSuccessRecord = txtFailedRecord = null;

            //Release UI Objects
            grdClTrnUplod.Columns.Clear();
            grdClTrnUplod.TotalSummary.Clear();
            grdClTrnUplod.ItemsSource = null;
            grdClTrnUplod = null;
            dgAutoResponse.Columns.Clear();
            dgAutoResponse.ItemsSource = null;
            dgAutoResponse = null;
            tbiBseUpload.Content = null;
            tbiBseUpload = null;
            tbAutoUploadResponse.ItemsSource = null;
            tbAutoUploadResponse.Items.Clear();
            tbAutoUploadResponse = null;

            txtOldClientCode = null;
            txtNewClientCode = null;
            txtScripCode = null;
            btnCheckClientCode = null;
            wndFindReplaceClient = null;
            ExchBokSet = null;
            _AutoTranUpload = null;
            _ModAutoUploadSriResponse = null;
            loSelect = null;
            gcUds = null;
            gcFindReplace = null;
            objUploader = null;
            _AutoTranSelectedRow = null;
            dgAuotSplit = null;
            cExchange = null;
            SelectRow = cExchBook = cBookType = cFileType = CFileName = colFailedRecord = colMemberCode = ResponseMessage = null;
            cSettlementNo = cOperation = colTotalRecord = colSuccessRecord = null;
            vwClTrnUpload = dgvwAutoResponse = null;
            colSmryTotalRecords = colSmrySucessRecords = colSmryFailedRecords = null;
            Crud = null;
            ctxtFileName = null;
            ctxtSettlementNo = ctxtOperation = ctxtBookType = null;
            lytGrpRecordInfo = lytGrpExecutionDetails = LayGrp = null;
            grpFrame = null;
            LayoutRoot = null; liTransDate = layTimeFlip = null; leMemberCode = null;
            myFlipper = null;
        }
        #endregion
		#region contructor methods
        /// <summary>
        /// In normal mode, resets the date check, sets today's system date, disables Search, Save
        /// and Import, and loads the settlement rows. Preloaded modes keep their bound rows. In
        /// both modes dgAutoResponse gets its column layout and the search dialog gets its Closed
        /// and SearchDone handlers.
        /// </summary>
        private void InitalizedData()
        {
            if (string.IsNullOrWhiteSpace(ZoomOpt))
            {
                // Emptying tcTranDtChk makes the next lost-focus validation of the date reload the
                // rows, even if the date is unchanged.
                tcTranDtChk = string.Empty;
                dtTransactionDate.DateTime = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                EnableDisable(false, false, false);
                FillExchangeDetails();
            }
            GridColumnGenerator(dgAutoResponse, "", "");
            gcUds.Closed += new EventHandler(gcUds_Closed);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }
        private void RolesFlipInitalized()
        {
            this.ShortCutBind();
        }
        /// <summary>
        /// Lists only the toolbar actions that are currently shown, so it must run after the
        /// constructor has hidden any buttons. STr4 carries the role name for Save and Import.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> oLstShortCut = new List<tbllds>();

            if (Crud.ShowSave)
            {
                oLstShortCut.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "AUTOTRADEUPLOAD" });
            }
            if (Crud.ShowSearch)
            {
                oLstShortCut.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            }
            if (Crud.ShowImport)
            {
                oLstShortCut.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = strImportRoleName });
            }
            if (Crud.ShowClearData)
            {
                oLstShortCut.Add(new tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            }
            ShortcutKeyInfo.FillGrid(oLstShortCut, true);
        }
        #endregion
		#region event handlers
        /// <summary>
        /// Negative row handles, such as the auto-filter row, are ignored. When the NSelect editor
        /// opens on the selected row, its file type goes back to "Member" and its file name,
        /// response and counts are cleared, so ticking the box again starts from an empty file.
        /// </summary>
        private void vwClTrnUpload_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0)
                return;
            if (e.Column != null && e.Column.FieldName == "CFILENAME" && e.RowHandle < 0)
                e.Cancel = true;
            if (e.Column.FieldName == "NSelect")
            {
                ModSettleExchMast oModSettleExchMast = ((DataControlBase)grdClTrnUplod).SelectedItem as ModSettleExchMast;
                oModSettleExchMast.CFILETYPE = "Member";
                cFileType.AllowEditing = DefaultBoolean.True;
                oModSettleExchMast.CFILENAME = "";
                oModSettleExchMast.CRESPONSEMSG = "";
                oModSettleExchMast.NTOTALRECORDS = 0;
                oModSettleExchMast.NSUCCESSRECRODS = 0;
                oModSettleExchMast.NFAILEDRECORDS = 0;
                grdClTrnUplod.RefreshData();
            }
            // Copies the recomputed grid summary totals into the record-info labels.
            if (tcMnuOptionName == "Auto Trade Upload")
                UpdateTotal();
        }

        /// <summary>
        /// Empty in normal use. In a preloaded mode it skips the date-driven load, starts an
        /// immediate import, makes vwClTrnUpload_CellValueChanged ignore edits and enables Save
        /// after the import returns.
        /// </summary>
        string ZoomOpt = string.Empty;
        /// <summary>
        /// Exchange code from the constructor. After rows load it is applied as the auto-filter on
        /// the CEXCHANGE column.
        /// </summary>
        string Exchange = string.Empty;
        
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Editing is blocked only on rows with NENABLEEDITING 0. On those rows the client code is
        /// never editable, and the net rate is editable only once a client name is present. Rows
        /// with NENABLEEDITING 1 allow both.
        /// </summary>
        private void dgView_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            try
            {
                if (e.RowHandle < 0)
                    return;
                if (e.Row != null)
                {
                    ModAutoUploadResponse oModSettleExchMast = e.Row as ModAutoUploadResponse;
                    if (e.Column != null && (e.Column.FieldName == "CCLIENTCODE" || (e.Column.FieldName == "NFINALRATE" && string.IsNullOrWhiteSpace(oModSettleExchMast.CCLIENTNAME))) && oModSettleExchMast.NENABLEEDITING == 0)
                        e.Cancel = true;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Looks up the net rate for a new client code on one response row, using the exchange,
        /// operation and book type of the visible tab's ExchBokSet entry. The request runs
        /// asynchronously; loSrv_fn_getclientnetrateCompleted finds the grid and row again from the
        /// RowNo string.
        /// </summary>
        private void CallNetRate(ModAutoUploadResponse loCol, string Clientcode)
        {
            int curTabIndx = tbAutoUploadResponse.SelectedIndex;

            string Exchange = ExchBokSet[curTabIndx].CEXCHANGE;
            string Operation = ExchBokSet[curTabIndx].COPERATION;
            string BOOKTYPE = ExchBokSet[curTabIndx].CBOOKTYPECODE;
            double BrokeragePerContract = 0;
            string ClientCode = Clientcode;
            string MemberCode = string.Empty;
            string ScripCode = loCol.CSCRIPCODE;
            DateTime dTrandate = dtTransactionDate.DateTime;
            string BuySell = loCol.CBUYSELL;
            double Marketrate = loCol.NMARKETRATE;
            double AddonBrokerage = 0;
            string Param = "";
            double Quantity = loCol.NQUANTITY;
            // User state has the form "RowNo|Exchange+SplitFlag_Book". For example, row 3 of a
            // split grid for exchange EX1, book C gives "3|EX1Split_C", which points to the split
            // grid named "dgAuotRespEX1Split_C".
            string RowNo = loCol.RowNo.ToString() + "|" + Exchange + loCol.SplitFlag + "_"+ExchBokSet[curTabIndx].CBOOKTYPECODE.Trim();
            loSrv = ServiceFactory.CreateSystemSupportClient();

            // IsLoading stays on until the completion handler clears it.
            IsLoading = true;
            loSrv.fn_getclientnetrateCompleted += new EventHandler<fn_getclientnetrateCompletedEventArgs>(loSrv_fn_getclientnetrateCompleted);
            loSrv.fn_getclientnetrateAsync(Exchange, Operation, BOOKTYPE, BrokeragePerContract, ClientCode, MemberCode, ScripCode, dTrandate, BuySell
                                            , Marketrate, AddonBrokerage, Param, Quantity, RowNo);
        }
        
        /// <summary>
        /// Sends the rows chosen in find-replace to the server with their new client code. Nothing
        /// happens for a null or empty list. The rows are serialized, compressed and uploaded under
        /// a name built from the new code, the grid name and a GUID, joined by "¥". OptionName
        /// "FindReplace" sends the completion to UpdateClientNameWithNetRateAsync.
        /// </summary>
        private void UpdateClientNameWithNetRate(List<ModAutoUploadResponse> FilteredList, string NewClientCode, string GridControlName)
        {
            if (FilteredList != null && FilteredList.Count > 0)
            {
                IsLoading = true;
                myFlipper.StartTimer();
                lcXmlFileName = NewClientCode.Trim() + "¥" + GridControlName + "¥" + Guid.NewGuid().ToString() + ".txt";
                var bytes = ServerSerialization.Client.Serialize(FilteredList);
                byte[] objMemStrm = DeCompressor.GetCompressedByteArray(bytes);
                OptionName = "FindReplace";
                objUploader = new Uploader(lcXmlFileName, objMemStrm);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                // Removing before adding guarantees the completion handler is attached once on
                // this uploader.
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();               
            }
        }
        
        /// <summary>
        /// Reacts only to client code, net rate and quantity, and only when the new value is not
        /// blank and differs from the old one as text. Retyping the same value or clearing the cell
        /// does nothing.
        /// </summary>
        private void dgView_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // A new client code fetches the client name, net rate, brokerage per contract and
                // branch through CallNetRate; the reply fills them into the same row.
                if (e.Column.FieldName == "CCLIENTCODE" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && Convert.ToString(e.OldValue) != Convert.ToString(e.Value))
                {
                    ModAutoUploadResponse Reciprocal = e.Row as ModAutoUploadResponse;
                    CallNetRate(Reciprocal, Convert.ToString(e.Value));
                }
                else if (e.Column.FieldName == "NFINALRATE" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && Convert.ToString(e.OldValue) != Convert.ToString(e.Value))
                {
                    ModAutoUploadResponse ModAutoUploadResponse = e.Row as ModAutoUploadResponse;
                    ErrorWindow.Result MessageShow = ErrorWindow.Result.OK;
                    // For a buy the ceiling is the market rate plus tnMaxbrokallowed percent. With
                    // a market rate of 100 and a limit of 2.5, the ceiling is 102.5, so entering
                    // 103 shows the prompt.
                    if (ModAutoUploadResponse.CBUYSELL.Equals("B"))
                    {
                        if (Convert.ToDouble(e.Value) > ((ModAutoUploadResponse.NMARKETRATE * tnMaxbrokallowed / 100) + ModAutoUploadResponse.NMARKETRATE))
                        {
                            MessageShow = MessageHelper.Show("Brokerage Exceeds " + tnMaxbrokallowed + " %. Accept the Rate", "Maximum Brokerage Problem");
                        }
                    }
                    else
                    {
                        // For a sell the floor is the market rate minus tnMaxbrokallowed percent.
                        // With a market rate of 100 and a limit of 2.5, the floor is 97.5, so
                        // entering 97 shows the prompt.
                        if (Convert.ToDouble(e.Value) < ((ModAutoUploadResponse.NMARKETRATE) - (ModAutoUploadResponse.NMARKETRATE * (tnMaxbrokallowed / 100))))
                        {
                            MessageShow = MessageHelper.Show("Brokerage Exceeds " + tnMaxbrokallowed + " %. Accept the Rate", "Maximum Brokerage Problem");
                        }
                    }
                    // Only a YES answer puts the rate back to NORIGFINALRATE; any other answer
                    // keeps the entered rate.
                    if (MessageShow == ErrorWindow.Result.YES)
                    {
                        ModAutoUploadResponse.NFINALRATE = ModAutoUploadResponse.NORIGFINALRATE;
                    }

                }
                else if (e.Column.FieldName == "NQUANTITY" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && Convert.ToString(e.OldValue) != Convert.ToString(e.Value))
                {    
                    ModAutoUploadResponse Reciprocal = e.Row as ModAutoUploadResponse;
                    GridControl loGrid = ((GridViewBase)sender as EvraNex).Grid;
                    // The sum already includes the new value of the edited row.
                    double CountQuantity = (loGrid.ItemsSource as List<ModAutoUploadResponse>).Sum(x => x.NQUANTITY);
                    // If the total is too large, the row goes back to LastEnterQry, the remainder
                    // from the previous accepted edit (0 before any edit). The cell is focused
                    // again once the message has been answered.
                    if (CountQuantity > TotalStock)
                    {
                        Reciprocal.NQUANTITY = LastEnterQry;
                        loGrid.SetCellValue(e.RowHandle, loGrid.Columns["NQUANTITY"], LastEnterQry);
                        var Dr = MessageHelper.Show("Entered Quantity cannot be greater than Actual Quantity");
                        if (Dr == ErrorWindow.Result.OK)
                        {
                            // BeginInvoke delays the refocus until the message box has closed and
                            // the dispatcher is idle.
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                loGrid.Focus();
                                loGrid.View.FocusedRowHandle = e.RowHandle;
                                loGrid.CurrentColumn = loGrid.Columns["NQUANTITY"];
                            });
                        }
                    }
                    else
                    {
                        // An accepted edit adds a copy of the edited row that holds the remainder.
                        // With TotalStock 100 and the single row set to 60, the total is 60, so a
                        // copy with 40 and RowNo 1 is appended. Setting that row to 30 then
                        // appends a further row with 10.
                        List<ModAutoUploadResponse> lstQuantity = loGrid.ItemsSource as List<ModAutoUploadResponse>;
                        lstQuantity.Add(Reciprocal.copyListObject());
                        LastEnterQry = TotalStock - CountQuantity;
                        lstQuantity[lstQuantity.Count - 1].NQUANTITY = LastEnterQry;
                        lstQuantity[lstQuantity.Count - 1].RowNo = Reciprocal.RowNo + 1;
                        // The list instance is the same object, so ItemsSource is cleared and set
                        // again to make the grid show the added row.
                        loGrid.ItemsSource = null;
                        loGrid.ItemsSource = lstQuantity;

                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
           
        }
        /// <summary>
        /// TotalStock is the quantity of the row opened in SplitData. LastEnterQry is the last
        /// remainder handed to an appended split row. tnMaxbrokallowed is the brokerage limit in
        /// percent; it is 2.5 when the firm settings give 0.
        /// </summary>
        double TotalStock = 0;
        double LastEnterQry = 0;
        double tnMaxbrokallowed = 0;
        private void vwClTrnUpload_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
        }

        /// <summary>
        /// Unselected rows lock the book, file type and file name columns. For a selected row the
        /// file name becomes editable, and the file type becomes editable only when its operation
        /// is "B".
        /// </summary>
        private void grdClTrnUplod_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {

            ModSettleExchMast obj1 = e.NewItem as ModSettleExchMast;

            if (obj1 == null)
                return;

            if (!obj1.NSelect)
            {
                cExchBook.AllowEditing = cFileType.AllowEditing = CFileName.AllowEditing = DefaultBoolean.False;

            }
            else if (obj1.NSelect)
            {

                CFileName.AllowEditing = DefaultBoolean.True;
                if (obj1.COPERATION == "B")
                {
                    cFileType.AllowEditing = DefaultBoolean.True;
                }

            }

        }

        /// <summary>
        /// Handles selection and file-type edits on the settlement grid. In any preload mode all
        /// edits are ignored, so the preloaded rows stay exactly as they were passed in.
        /// </summary>
        private void vwClTrnUpload_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {

            if (e.Column == null || ZoomOpt == "NSEAUCFILE" || ZoomOpt == "BSEODDLOTClOSEOUT" || ZoomOpt == "SHORTTRADEFILE" || ZoomOpt == "ClOSEOUTFILE" || ZoomOpt == "NSESQUAREOFFFILE")
                return;

            switch (e.Column.FieldName)
            {
                case "NSelect":
                    // The focused row's NSelect value tells whether the box was just ticked or
                    // cleared.
                    if (Convert.ToBoolean(grdClTrnUplod.GetCellValue(grdClTrnUplod.View.FocusedRowHandle, grdClTrnUplod.Columns["NSelect"])))
                    {
                        ModSettleExchMast oModSettleExchMast = ((DataControlBase)grdClTrnUplod).SelectedItem as ModSettleExchMast;
                        // For braddonpart21999 the file type is fixed to "Comma Delimited", and
                        // the sample-file check runs at once.
                        if (_OptionType == "braddonpart21999")
                        {
                            CFileName.AllowEditing = DefaultBoolean.True;
                            oModSettleExchMast.CFILETYPE = "Comma Delimited";
                            FindSampleFiles();
                        }
                        else
                        {
                            // For the other options a ticked row restarts as a "Member" file with
                            // no file, response or counts.
                            oModSettleExchMast.CFILETYPE = "Member";
                            cFileType.AllowEditing = DefaultBoolean.True;
                            oModSettleExchMast.CFILENAME = "";
                            oModSettleExchMast.CRESPONSEMSG = "";
                            oModSettleExchMast.NTOTALRECORDS = 0;
                            oModSettleExchMast.NFAILEDRECORDS = 0;
                            oModSettleExchMast.NSUCCESSRECRODS = 0;
                            grdClTrnUplod.RefreshData();
                            CFileName.AllowEditing = DefaultBoolean.True;
                            colMemberCode.AllowEditing = DefaultBoolean.False;
                            // Rows with cMainmember "N" need a member code. The first entry of the
                            // member lookup is used. If the lookup is empty, a message is shown
                            // and the row stays ticked without a code, so ImportClick will later
                            // refuse the import.
                            if (oModSettleExchMast.cMainmember == "N")
                            {
                                if ((((LookUpEditSettings)colMemberCode.EditSettings).ItemsSource as List<ModSettleExchMast>).Count() > 0)
                                {
                                    colMemberCode.AllowEditing = DefaultBoolean.True;
                                    oModSettleExchMast.MemberCode = ((((LookUpEditSettings)colMemberCode.EditSettings).ItemsSource as List<ModSettleExchMast>)[0].MemberCode);
                                }
                                else
                                {
                                    MessageHelper.Show("Member code does not exist in Client Master");
                                    return;
                                }
                            }
                            grdClTrnUplod.SetCellValue(grdClTrnUplod.View.FocusedRowHandle, grdClTrnUplod.Columns["CFILENAME"], " ");
                            grdClTrnUplod.SetCellValue(grdClTrnUplod.View.FocusedRowHandle, grdClTrnUplod.Columns["CRESPONSEMSG"], " ");
                            grdClTrnUplod.RefreshData();
                            FindSampleFiles();
                        }
                    }
                    else
                    {
                        cExchBook.AllowEditing = cFileType.AllowEditing = CFileName.AllowEditing = DefaultBoolean.False;
                    }
                    break;
                // Each rejected file type is reset and a message is shown. EX/AS is allowed only
                // for book type FU. Operation "B" outside FU accepts only the listed types.
                // Operation "N" with FU cannot use "Member" and becomes "FTP". Shortage needs
                // operation N or B, and Bond and Member0DM need operation B.
                case "CFILETYPE":
                    ModSettleExchMast targetlists = ((DataControlBase)grdClTrnUplod).SelectedItem as ModSettleExchMast;
                    if (targetlists.CFILETYPE == "EX/AS" && targetlists.CBOOKTYPECODE != "FU")
                    {
                        targetlists.CFILETYPE = "Member";
                        MessageHelper.Show("File Type not available for Exchange selected by you");
                        return;
                    }
                    // For example, operation "B" with book "C" and file type "CSV" is reset to
                    // "Member", because CSV is not in this list.
                    if (targetlists.COPERATION == "B" && targetlists.CBOOKTYPECODE != "FU" && targetlists.CFILETYPE != "Terminal" && targetlists.CFILETYPE != "Member" && targetlists.CFILETYPE != "FT Diet Terminal"
                        && targetlists.CFILETYPE != "Shortage" && targetlists.CFILETYPE != "Bond" && targetlists.CFILETYPE != "Member0DM" && targetlists.CFILETYPE != "ODIN Terminal" && targetlists.CFILETYPE != "LTM File")
                    {
                        targetlists.CFILETYPE = "Member";
                        MessageHelper.Show("File Type not available for Exchange selected by you");
                        return;
                    }
                    if (targetlists.COPERATION == "N" && targetlists.CBOOKTYPECODE == "FU" && targetlists.CFILETYPE == "Member")
                    {
                        targetlists.CFILETYPE = "FTP";
                        MessageHelper.Show("File Type not available for Exchange selected by you");
                        return;
                    }
                    if (targetlists.CFILETYPE == "Shortage" && targetlists.COPERATION != "N" && targetlists.COPERATION != "B")
                    {
                        targetlists.CFILETYPE = "Member";
                        MessageHelper.Show("File Type not available for Exchange selected by you");
                        return;
                    }
                    if (targetlists.CFILETYPE == "Bond" && targetlists.COPERATION != "B")
                    {
                        targetlists.CFILETYPE = "Member";
                        MessageHelper.Show("File Type not available for Exchange selected by you");
                        return;
                    }
                    if (targetlists.CFILETYPE == "Member0DM" && targetlists.COPERATION != "B")
                    {
                        targetlists.CFILETYPE = "Member";
                        MessageHelper.Show("File Type not available for Exchange selected by you");
                        return;
                    }
                    // Once a file type is accepted, the row's IsFileExists flag is recomputed for
                    // the new type.
                    FindSampleFiles();
                    break;

            }
            if (tcMnuOptionName == "Auto Trade Upload")
                UpdateTotal();
        }
        /// <summary>
        /// Uploads the file for the selected settlement row. If the row already holds a path to an
        /// existing file, no dialog is shown, which lets the settlement load upload stored paths
        /// without asking. Search is disabled while the upload runs; Save and Import follow the
        /// rights flags until the upload completion enables Import.
        /// </summary>
        private void btnUploader_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ModSettleExchMast oModSettleExchMast = ((DataControlBase)grdClTrnUplod).SelectedItem as ModSettleExchMast;
                if (oModSettleExchMast == null)
                    return;
                EnableDisable(false, SaveButton, ImportButton);
                Microsoft.Win32.OpenFileDialog openFileDlg = new Microsoft.Win32.OpenFileDialog();
                UploadControl UploadProgressBar = new UploadControl();
                openFileDlg.Filter = "(*.*)|*.*";

                openFileDlg.Multiselect = false;
                bool lbFileSelected = true;
                // lbFileSelected stays true when an existing stored path is reused; it becomes
                // false only when the dialog is cancelled, and then nothing else happens.
                if (string.IsNullOrWhiteSpace(oModSettleExchMast.CFILENAME) || !File.Exists(oModSettleExchMast.CFILENAME))
                    lbFileSelected = openFileDlg.ShowDialog() == true;
                if (lbFileSelected)
                {
                    if (!string.IsNullOrWhiteSpace(oModSettleExchMast.CFILENAME) && File.Exists(oModSettleExchMast.CFILENAME))
                        openFileDlg.FileName = oModSettleExchMast.CFILENAME;
                    oModSettleExchMast.tcMainFile = openFileDlg.FileName;

                    // Each line is a fixed-width record of at least 223 characters: the last field
                    // starts at 212 and is 11 long. The date is read as yyyy/MM/dd from the first
                    // 10 characters, and numeric fields go through Convert, which throws on bad
                    // text and ends in the catch below.
                    if (lcSrilanka)
                    {
                        string lcRead = null;
                        dgAutoResponse.ItemsSource = _ModAutoUploadSriResponse = new List<ModAutoUploadSriResponse>();
                        Stream stream = openFileDlg.OpenFile();
                        StreamReader streamReader = new StreamReader(stream);
                        this.IsLoading = true;
                        // Only a null first line (an empty file) stops here; FileCheck warns about
                        // a short line but still returns it.
                        lcRead = FileCheck(streamReader.ReadLine());
                        if (lcRead == null)
                        {
                            this.IsLoading = false;
                            return;
                        }
                        // Reading stops at the end of the file or at the first blank line.
                        do
                        {
                            _ModAutoUploadSriResponse.Add(new ModAutoUploadSriResponse()
                            {
                                trade_date10 = DateTime.ParseExact(lcRead.Substring(0, 10), "yyyy/MM/dd", new CultureInfo("en-GB")),
                                trade_time8 = lcRead.Substring(10, 8),
                                buy_sell1 = lcRead.Substring(18, 1),
                                execution_id16 = lcRead.Substring(19, 16),
                                company_id4 = lcRead.Substring(35, 4),
                                main_type1 = lcRead.Substring(39, 1),
                                sub_type4 = lcRead.Substring(40, 4),
                                quantity10 = Convert.ToInt32(lcRead.Substring(44, 10)),
                                price8c2 = Convert.ToDouble(lcRead.Substring(54, 9)),
                                lot_type3 = lcRead.Substring(63, 3),
                                tax_flag1 = Convert.ToInt32(lcRead.Substring(66, 1)),
                                broker_id_buy3 = lcRead.Substring(67, 3),
                                broker_id_sell3 = lcRead.Substring(70, 3),
                                buying_contract_no6 = Convert.ToInt32(lcRead.Substring(73, 6)),
                                selling_contract_no6 = Convert.ToInt32(lcRead.Substring(79, 6)),
                                client_prefix10 = Convert.ToInt32(lcRead.Substring(85, 10)),
                                client_suffix2 = lcRead.Substring(95, 2),
                                joint_ac_no2 = Convert.ToInt32(lcRead.Substring(97, 2)),
                                participant_id3 = lcRead.Substring(99, 3),
                                foreign_flag1 = Convert.ToInt32(lcRead.Substring(102, 1)),
                                brokerage10c2 = Convert.ToDouble(lcRead.Substring(103, 11)),
                                cds_fees8c2 = Convert.ToDouble(lcRead.Substring(114, 9)),
                                cse_fees8c2 = Convert.ToDouble(lcRead.Substring(123, 9)),
                                stamp_duty10c2 = Convert.ToDouble(lcRead.Substring(132, 11)),
                                sec_cess10c2 = Convert.ToDouble(lcRead.Substring(143, 11)),
                                btt10c2 = Convert.ToDouble(lcRead.Substring(154, 11)),
                                interest_on_debt10c2 = Convert.ToDouble(lcRead.Substring(165, 11)),
                                order_id4 = lcRead.Substring(176, 4),
                                tran_id30 = lcRead.Substring(180, 30),
                                status2 = Convert.ToInt32(lcRead.Substring(210, 2)),
                                government_cess10c2 = Convert.ToDouble(lcRead.Substring(212, 11))
                            });

                            lcRead = streamReader.ReadLine();
                        } while (lcRead != null && !string.IsNullOrWhiteSpace(lcRead));
                        dgAutoResponse.ItemsSource = _ModAutoUploadSriResponse;
                        this.IsLoading = false;
                    }
                    else
                    {
                        // For terminal files of operation "B", the text after the last dot must
                        // parse to a non-zero integer. "trade.123" passes; "trade.txt" and
                        // "trade.0" are refused.
                        if (tcMnuOptionName == "Auto Trade Upload" && oModSettleExchMast.COPERATION == "B" && oModSettleExchMast.CFILETYPE == "Terminal")
                        {
                            string[] FileExt = openFileDlg.FileName.Split(new string[] { "." }, StringSplitOptions.None);
                            int flExtLength = 0;
                            int.TryParse(FileExt[FileExt.Length - 1], out flExtLength);

                            if (flExtLength == 0)
                            {
                                MessageHelper.Show("Terminal File extension should be Numeric Please upload the correct File");
                                return;
                            }
                        }
                        // Counts are cleared so the totals show only the results of this upload.
                        if (tcMnuOptionName == "Auto Trade Upload")
                        {
                            oModSettleExchMast.NTOTALRECORDS = 0;
                            oModSettleExchMast.NFAILEDRECORDS = 0;
                            oModSettleExchMast.NSUCCESSRECRODS = 0;
                        }

                        // UploadFile starts the upload and returns only the bare file name at
                        // once, or null if the file cannot be opened. The upload finishes later in
                        // UploadProgressBar_FileUploadCompleted.
                        oModSettleExchMast.CNEWFILENAME = this.UploadFile(new FileInfo(openFileDlg.FileName), openFileDlg.FileName, UploadProgressBar, "btnPath1");

                        grdClTrnUplod.SetCellValue(grdClTrnUplod.View.FocusedRowHandle, grdClTrnUplod.Columns["CFILENAME"], oModSettleExchMast.CNEWFILENAME);
                        grdClTrnUplod.CurrentColumn = grdClTrnUplod.Columns["CRESPONSEMSG"];
                       
                            // For related book types the same file is applied to the linked books
                            // of the same operation. For example, operation B with book C also
                            // selects unselected B rows of books NM, TM and O. Operation N with
                            // book RN also selects NW, NN, IP, TW and TN.
                            if (oModSettleExchMast.COPERATION == "B" || oModSettleExchMast.COPERATION == "N" || oModSettleExchMast.CBOOKTYPECODE == "C" || oModSettleExchMast.CBOOKTYPECODE == "NW" || oModSettleExchMast.CBOOKTYPECODE == "NN" || oModSettleExchMast.CBOOKTYPECODE == "RN" || oModSettleExchMast.CBOOKTYPECODE == "IP" || oModSettleExchMast.CBOOKTYPECODE == "O" || oModSettleExchMast.CBOOKTYPECODE == "TW" || oModSettleExchMast.CBOOKTYPECODE == "TN" || oModSettleExchMast.CBOOKTYPECODE == "TN")
                            {
                                string Operation = "";
                                string Boptypecode = "";
                                string Toptypecode = "";
                                string S1optypecode = "";
                                string S2optypecode = "";
                                string Boptypecode1 = "";
                                string Soptypecode1 = "";
                                string Soptypecode2 = "";
                                if (oModSettleExchMast.COPERATION == "B" && oModSettleExchMast.CBOOKTYPECODE == "C")
                                {
                                    Operation = "B";
                                    Boptypecode = "NM";
                                    Toptypecode = "TM";
                                    S2optypecode = "O";
                                }
                                else if (oModSettleExchMast.COPERATION == "B" && oModSettleExchMast.CBOOKTYPECODE == "NM")
                                {
                                    Operation = "B";
                                    Boptypecode = "C";
                                    Toptypecode = "TM";
                                    S2optypecode = "O";
                                }
                                else if (oModSettleExchMast.COPERATION == "N" && oModSettleExchMast.CBOOKTYPECODE == "RN")
                                {
                                    Operation = "N";
                                    Boptypecode = "NW";
                                    S1optypecode = "NN";
                                    Soptypecode1 = "IP";
                                    Boptypecode1 = "TW";
                                    Soptypecode2 = "TN";
                                }
                                else if (oModSettleExchMast.COPERATION == "N" && oModSettleExchMast.CBOOKTYPECODE == "NN")
                                {
                                    Operation = "N";
                                    Boptypecode = "NW";
                                    S1optypecode = "RN";
                                    Soptypecode1 = "IP";
                                    Boptypecode1 = "TW";
                                    Soptypecode2 = "TN";
                                }
                                else if (oModSettleExchMast.COPERATION == "N" && oModSettleExchMast.CBOOKTYPECODE == "NW")
                                {
                                    Operation = "N";
                                    Boptypecode = "RN";
                                    S1optypecode = "NN";
                                    Soptypecode1 = "IP";
                                    Boptypecode1 = "TW";
                                    Soptypecode2 = "TN";
                                }
                                else if (oModSettleExchMast.COPERATION == "N" && oModSettleExchMast.CBOOKTYPECODE == "ip")
                                {
                                    Operation = "N";
                                    Boptypecode = "RN";
                                    S1optypecode = "NN";
                                    Soptypecode1 = "IP";
                                    Boptypecode1 = "TW";
                                    Soptypecode2 = "TN";
                                }
                                // listindx counts positions in the bound list and is used as the
                                // row handle when the new file name is written back.
                                List<ModSettleExchMast> ltSettleMast = grdClTrnUplod.ItemsSource as List<ModSettleExchMast>;
                                int listindx = 0;
                                foreach (ModSettleExchMast lst in ltSettleMast)
                                {
                                    // Rows that are already ticked keep their own file; only
                                    // unticked linked rows are ticked and given this row's file,
                                    // type and main path, with their counts reset.
                                    if (lst.COPERATION == Operation && (lst.CBOOKTYPECODE == Boptypecode || lst.CBOOKTYPECODE == S1optypecode || lst.CBOOKTYPECODE == Soptypecode1 || lst.CBOOKTYPECODE == Toptypecode || lst.CBOOKTYPECODE == S2optypecode || lst.CBOOKTYPECODE == Boptypecode1 || lst.CBOOKTYPECODE == Soptypecode2) && !lst.NSelect)
                                    {
                                        lst.NSelect = true;
                                        lst.CNEWFILENAME = oModSettleExchMast.CNEWFILENAME;
                                        lst.CFILENAME = oModSettleExchMast.CFILENAME;
                                        lst.CFILETYPE = oModSettleExchMast.CFILETYPE;
                                        lst.NTOTALRECORDS = 0;
                                        lst.NSUCCESSRECRODS = 0;
                                        lst.NFAILEDRECORDS = 0;
                                        lst.tcMainFile = oModSettleExchMast.tcMainFile;
                                        grdClTrnUplod.SetCellValue(listindx, grdClTrnUplod.Columns["CFILENAME"], lst.CNEWFILENAME);
                                    }
                                    listindx++;
                                }
                                // Binding again makes the grid show the rows changed in place, and
                                // UpdateTotal then copies the new summaries.
                                grdClTrnUplod.ItemsSource = null;
                                grdClTrnUplod.ItemsSource = ltSettleMast;
                                UpdateTotal();

                            }
                        }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                MessageHelper.Show(ex.Message);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sets IsFileExists on the selected row when a sample-file definition matches its exchange
        /// and file type. The key is "AutoTrade-" plus the exchange, with the row's file type as
        /// format; the braddonpart21999 title uses its own prefix and the fixed format "Comma
        /// Delimited". Without a selected row, or before the samples have loaded, nothing changes.
        /// </summary>
        private void FindSampleFiles()
        {
            ModSettleExchMast Obj1 = (((DataControlBase)grdClTrnUplod).SelectedItem as ModSettleExchMast);
            if (Obj1 == null) return;
            Obj1.IsFileExists = false;
            SampleFiles sampleObj = null;
            if (loSampleFiles == null) return;
            if (tcMnuOptionName == "Omnesys Trade File")
                sampleObj = loSampleFiles.Where(x => x.cFileType == "OmnysesTrade-" + Obj1.CEXCHANGE && x.cInternalFileFormat == "Comma Delimited").FirstOrDefault();
            else
                sampleObj = loSampleFiles.Where(x => x.cFileType == "AutoTrade-" + Obj1.CEXCHANGE && x.cInternalFileFormat == Obj1.CFILETYPE).FirstOrDefault();
            if (sampleObj != null) Obj1.IsFileExists = true;

        }

        /// <summary>
        /// Reloads the settlement rows only when the field loses focus on a different calendar day.
        /// Comparing ddMMMyyyy text ignores the time of day, and tcTranDtChk remembers the last
        /// loaded day.
        /// </summary>
        private void dtTransactionDate_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && tcTranDtChk != dtTransactionDate.DateTime.ToString("ddMMMyyyy"))
            {
                FillExchangeDetails();
                tcTranDtChk = dtTransactionDate.DateTime.ToString("ddMMMyyyy");
            }
        }

        /// <summary>
        /// In the auto-trade title this opens the find-replace window, but only if the visible
        /// tab's grid has rows. Other titles open the client search dialog instead.
        /// </summary>
        private void SearchClick()
        {
           
         if (tcMnuOptionName == "Auto Trade Upload")
            {
                // Tab and grid names share a suffix: tab "tbiAutoResEX1_C" maps to grid
                // "dgAuotRespEX1_C", the name the import completion gave to that tab's grid.
                string ItemName = (tbAutoUploadResponse.SelectedItem as TabItem).Name;
                ItemName = ItemName.Replace("tbiAutoRes", "dgAuotResp");
                GridControl AutoTradTemp = (GridControl)LayoutHelper.FindElementByName(LayGrp, ItemName);
                if (((DataControlBase)AutoTradTemp).ItemsSource != null)
                {
                    gcFindReplace = new FindReplace();
                    gcFindReplace.ConfirmChecked += new EventHandler(gcFindReplace_ConfirmChecked);
                    gcFindReplace.Show();
                }
                else
                    MessageHelper.Show("No Data Exists.");
            }
         else
            {
                // Removing the handler before adding it keeps a single RadioButtonChecked
                // subscription, however often the dialog is opened.
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                gcUds.ShowDialog();
            }
            
        }
        
        /// <summary>
        /// Runs once per window: the handler is removed and the window released first. The sender's
        /// text is split on "|"; field 0 is the old code, 1 the new code, 2 the new client name, 3
        /// the scrip and 5 the terminal, so at least six fields are needed.
        /// </summary>
        private void gcFindReplace_ConfirmChecked(object sender, EventArgs e)
        {
            gcFindReplace.ConfirmChecked -= new EventHandler(gcFindReplace_ConfirmChecked);
            double nNewNetRate = gcFindReplace._nFinalRate;
            double nBrokerContract = gcFindReplace._nBrokerContract;
            gcFindReplace.Hide();
            gcFindReplace = null;
            string[] FindReplaceRowValues = sender.ToString().Split(new string[] { "|" }, StringSplitOptions.None);

            string lcOldCode = FindReplaceRowValues[0], lcScripCode = FindReplaceRowValues[3], lcTerminalCode = FindReplaceRowValues[5];

            string ItemName = (tbAutoUploadResponse.SelectedItem as TabItem).Name;
            ItemName = ItemName.Replace("tbiAutoRes", "dgAuotResp");
            GridControl AutoTradTemp = (GridControl)LayoutHelper.FindElementByName(LayGrp, ItemName);
            List<ModAutoUploadResponse> obj = new List<ModAutoUploadResponse>();
            obj = AutoTradTemp.ItemsSource as List<ModAutoUploadResponse>;
            if (tcMnuOptionName == "Auto Trade Upload")
            {
                if (obj != null && obj.Count > 0)
                {
                        if (obj != null && obj.Count > 0)
                        {
                            MyMessageBox msgObj = MyMessageHelper.ShowConfirmation("Would you like update Client Code " + txtOldClientCode.Text + " with " + txtNewClientCode.Text);
                            if (msgObj.DialogResult == true)
                            {
                                // In the auto-trade title the matching rows are sent to the server
                                // with the new code instead of being changed here. With a scrip,
                                // rows of that scrip and old code match whatever their status.
                                // Without a scrip or terminal, only Failure rows of the old code
                                // match. With a terminal, Failure rows of the old code on that
                                // terminal match.
                                IsLoading = true;
                                string lcNewCode = FindReplaceRowValues[1];

                                List<ModAutoUploadResponse> newModSmlist = new List<ModAutoUploadResponse>();
                                if (!string.IsNullOrWhiteSpace(lcNewCode) && !string.IsNullOrWhiteSpace(lcScripCode))
                                    newModSmlist = obj.Where(x => x.CSCRIPCODE == lcScripCode && x.CCLIENTCODE == lcOldCode).ToList();
                                else if (!string.IsNullOrWhiteSpace(lcNewCode) && string.IsNullOrWhiteSpace(lcScripCode) && string.IsNullOrWhiteSpace(lcTerminalCode))
                                    newModSmlist = obj.Where(x => x.CCLIENTCODE == lcOldCode && x.CTRADESTATUS == "Failure").ToList();
                                else if (!string.IsNullOrWhiteSpace(lcNewCode) && string.IsNullOrWhiteSpace(lcScripCode) && !string.IsNullOrWhiteSpace(lcTerminalCode))
                                    newModSmlist = obj.Where(x => x.CCLIENTCODE == lcOldCode && x.CTERMINAL.Trim() == lcTerminalCode.Trim() && x.CTRADESTATUS == "Failure").ToList();
                                if (!string.IsNullOrWhiteSpace(lcNewCode))
                                {
                                    UpdateClientNameWithNetRate(newModSmlist, lcNewCode, ItemName);
                                }
                                IsLoading = false;
                            }
                        }
                }
            }
            else
            {
                // In other titles the rows are changed locally: every row matching the filled-in
                // combination of old code, scrip and terminal gets the new code and name. An empty
                // field acts as "any value", except that all three empty matches nothing.
                foreach (ModAutoUploadResponse udsr in obj)
                {
                    if (!string.IsNullOrEmpty(lcOldCode) && !string.IsNullOrEmpty(lcScripCode) && !string.IsNullOrEmpty(lcTerminalCode))
                    {
                        if (udsr.CCLIENTCODE == lcOldCode && udsr.CSCRIPCODE == lcScripCode && udsr.CTERMINAL == lcTerminalCode)
                        {
                            udsr.CCLIENTCODE = FindReplaceRowValues[1];
                            udsr.CCLIENTNAME = FindReplaceRowValues[2];
                        }
                    }
                    else if (string.IsNullOrEmpty(lcOldCode) && !string.IsNullOrEmpty(lcScripCode) && !string.IsNullOrEmpty(lcTerminalCode))
                    {
                        if (udsr.CSCRIPCODE == lcScripCode && udsr.CTERMINAL == lcTerminalCode)
                        {
                            udsr.CCLIENTCODE = FindReplaceRowValues[1];
                            udsr.CCLIENTNAME = FindReplaceRowValues[2];
                        }
                    }
                    else if (!string.IsNullOrEmpty(lcOldCode) && !string.IsNullOrEmpty(lcScripCode) && string.IsNullOrEmpty(lcTerminalCode))
                    {
                        if (udsr.CCLIENTCODE == lcOldCode && udsr.CSCRIPCODE == lcScripCode)
                        {
                            udsr.CCLIENTCODE = FindReplaceRowValues[1];
                            udsr.CCLIENTNAME = FindReplaceRowValues[2];
                        }
                    }
                    else if (string.IsNullOrEmpty(lcOldCode) && string.IsNullOrEmpty(lcScripCode) && !string.IsNullOrEmpty(lcTerminalCode))
                    {
                        if (udsr.CTERMINAL == lcTerminalCode)
                        {
                            udsr.CCLIENTCODE = FindReplaceRowValues[1];
                            udsr.CCLIENTNAME = FindReplaceRowValues[2];
                        }
                    }
                    else if (!string.IsNullOrEmpty(lcOldCode) && string.IsNullOrEmpty(lcScripCode) && string.IsNullOrEmpty(lcTerminalCode))
                    {
                        if (udsr.CCLIENTCODE == lcOldCode)
                        {
                            udsr.CCLIENTCODE = FindReplaceRowValues[1];
                            udsr.CCLIENTNAME = FindReplaceRowValues[2];
                        }
                    }
                    // With only a scrip given, every row of that scrip gets the new code and name.
                    if (string.IsNullOrEmpty(lcOldCode) && !string.IsNullOrEmpty(lcScripCode) && string.IsNullOrEmpty(lcTerminalCode))
                    {
                        if (udsr.CSCRIPCODE == lcScripCode)
                        {
                            udsr.CCLIENTCODE = FindReplaceRowValues[1];
                            udsr.CCLIENTNAME = FindReplaceRowValues[2];
                        }
                    }
                }
            }
            // Refreshing and binding again makes the grid show codes and names changed in place.
            AutoTradTemp.RefreshData();
            AutoTradTemp.ItemsSource = obj;
        }

        private void SaveClick()
        {
            ErrorWindow.Result dr = MessageHelper.Show("Save Data", "Permanent Data Store", MsgBoxBtnType.YesNo);
            if (dr == ErrorWindow.Result.OK)
            {
            }

        }

        /// <summary>
        /// Unbinds both grids; for brImpindfile2328 it also reopens the execution group and hides
        /// the response group. InitalizedData then reloads the settlement rows for the current date
        /// when no preload mode is active.
        /// </summary>
        private void CLearClick()
        {
            GridControl dgAutoResponse = this.dgAutoResponse;
            GridControl grdClTrnUplod = this.grdClTrnUplod;
            grdClTrnUplod.ItemsSource = null;
            dgAutoResponse.ItemsSource = null;

            if (_OptionType == "brImpindfile2328")
            {
                lytGrpExecutionDetails.IsCollapsed = false;
                LayGrp.Visibility = Visibility.Collapsed;
            }

            for (int k = 0; k < tbAutoUploadResponse.Items.Count - 1; k++)
            {
                tbAutoUploadResponse.Items.RemoveAt(k);
            }
            InitalizedData();
        }
        /// <summary>
        /// F2 on a response grid opens find-replace for its current row, in the auto-trade title
        /// only.
        /// </summary>
        private void dgvwAutoResponse_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (tcMnuOptionName == "Auto Trade Upload" && e.KeyEventArgs.Key == Key.F2)
            {


                _AutoTranSelectedRow = (ModAutoUploadResponse)((sender as EvraNex).Grid.CurrentItem);


                ShowFindReplaceWindow();
            }
        }

        /// <summary>
        /// Only rows with NENABLEEDITING 1 can be split; other rows ignore the double-click.
        /// </summary>
        private void dgvwAutoResponse_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            _AutoTranSelectedRow = (ModAutoUploadResponse)e.Source.SelectedRows[0];
            if (_AutoTranSelectedRow.NENABLEEDITING == 1)
            {
                GridControl tmgrdClTrnUplod = (sender as EvraNex).Grid;
                SplitData(_AutoTranSelectedRow, tmgrdClTrnUplod);
            }
            return;
        }

        /// <summary>
        /// One split grid at a time. Net-rate replies whose user state contains "Split" are written
        /// to this grid rather than to a tab grid.
        /// </summary>
        GridControl dgAuotSplit = null;
        /// <summary>
        /// Opens a modal window where one response row can be divided into several rows whose
        /// quantities add up to at most the original. Closing checks the total; if the user
        /// confirms, the original row is replaced by the split rows and the main list is
        /// renumbered.
        /// </summary>
        private void SplitData(ModAutoUploadResponse obj, GridControl loGrid)
        {
            int OldRowNo = obj.RowNo;
            DXWindow loSplit = new DXWindow();
            dgAuotSplit = new GridControl();
            var view = new AppControls.EvraNex();
            view.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(dgView_CellValueChanged);
            view.PreviewKeyPressed += dgvwAutoResponse_PreviewKeyPressed;
            view.ShowingEditor += new DevExpress.Xpf.Grid.ShowingEditorEventHandler(this.dgView_ShowingEditor);
            // The grid is named after the visible tab's exchange and book with "Split_", matching
            // the user state that CallNetRate builds from a row's SplitFlag.
            dgAuotSplit.Name = "dgAuotResp" + ExchBokSet[tbAutoUploadResponse.SelectedIndex].CEXCHANGE + "Split_" + ExchBokSet[tbAutoUploadResponse.SelectedIndex].CBOOKTYPECODE;
            view.ShowGroupPanel = false;
            dgAuotSplit.View = view;
            dgAuotSplit.View.NavigationStyle = GridViewNavigationStyle.Cell;
            GridColumnGenerator(dgAuotSplit, ExchBokSet[tbAutoUploadResponse.SelectedIndex].CBOOKTYPECODE, ExchBokSet[tbAutoUploadResponse.SelectedIndex].COPERATION);

            var lstSplit = new List<ModAutoUploadResponse>();
            // The original row is itself marked "Split" and given RowNo 0 before the list is
            // copied, so the split grid's net-rate replies address row 0. The Closed handler
            // undoes both marks on the original.
            TotalStock = obj.NQUANTITY;
            lstSplit.Add(obj);
            lstSplit[0].SplitFlag = "Split";
            lstSplit[0].RowNo = 0;
            var c = new List<ModAutoUploadResponse>();
            c = lstSplit.copy();

            dgAuotSplit.ItemsSource = c;
            loSplit.Content = dgAuotSplit;
            loSplit.Left = 0;
            loSplit.Top = 200;
            loSplit.Height = 300;
            dgAuotSplit.Columns["NQUANTITY"].AllowEditing = DefaultBoolean.True;
            TextEditSettings quantityEditSettings = new TextEditSettings();
            quantityEditSettings.MaskType = MaskType.Numeric;
            // Quantities in the split grid are edited and shown with four decimals.
            quantityEditSettings.Mask = "#,##,##,##,##0.0000;";
            quantityEditSettings.DisplayFormat = "n4";
            dgAuotSplit.Columns["NQUANTITY"].EditSettings = quantityEditSettings;

            // Closing is cancelled while the split rows add up to more than TotalStock and the
            // message is answered OK.
            loSplit.Closing += new System.ComponentModel.CancelEventHandler((s, e) =>
            {
                double CountQuantity = (dgAuotSplit.ItemsSource as List<ModAutoUploadResponse>).Sum(x => x.NQUANTITY);
                if (CountQuantity > TotalStock)
                {
                    var Dr = MessageHelper.Show("Entered Quantity cannot be greater than Actual Quantity");
                    if (Dr == ErrorWindow.Result.OK)
                    {
                        e.Cancel = true;
                    }
                }
            });

            // On confirmation the original row is removed, the split rows are appended and every
            // row gets RowNo equal to its position. For example, splitting one row of a 5-row list
            // into 3 leaves 7 rows numbered 0 to 6, with the split rows at 4 to 6. Any other
            // answer only clears the split flags and restores the original RowNo.
            loSplit.Closed += (s, e) =>
            {

                ErrorWindow.Result DR = MessageHelper.Show("Would you like to Update the Split Quantity", "Update Confirm", MsgBoxBtnType.YesNoCancel);

                if (DR == ErrorWindow.Result.OK)
                {
                    obj.SplitFlag = "";
                    var tmpMainList = loGrid.ItemsSource as List<ModAutoUploadResponse>;
                    var splitList = dgAuotSplit.ItemsSource as List<ModAutoUploadResponse>;
                    tmpMainList.Remove(obj);
                    tmpMainList.AddRange(splitList);
                    for (int i = 0; i < tmpMainList.Count(); i++)
                    {
                        tmpMainList[i].RowNo = i;
                        tmpMainList[i].SplitFlag = "";
                    }
                    loGrid.ItemsSource = tmpMainList;
                    loGrid.RefreshData();
                }
                else
                {
                    var splitList = dgAuotSplit.ItemsSource as List<ModAutoUploadResponse>;
                    for (int i = 0; i < splitList.Count(); i++)
                        splitList[i].SplitFlag = "";
                    obj.SplitFlag = "";
                    obj.RowNo = OldRowNo;
                }
            };
            // ShowDialog blocks until the window closes, so the Closed handler has run before
            // SplitData returns.
            loSplit.ShowDialog();
        }
        #endregion
        #region private methods
        private void loView_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
        }
        /// <summary>
        /// Hides the client-code window and asks the service for the net rate of the entered new
        /// code, in the auto-trade title only.
        /// </summary>
        private void btnCheckClientCode_Click(object sender, RoutedEventArgs e)
        {
            if (tcMnuOptionName == "Auto Trade Upload")
            {
                wndFindReplaceClient.Hide();
                CheckClientCodeExistance();
            }
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (tcMnuOptionName == "Auto Trade Upload")
            {
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                gcUds.ShowDialog();
            }
        }

        /// <summary>
        /// Connects the toolbar actions to this screen's handlers; every delegate reports true
        /// whatever the outcome. Find-replace is connected only for brImpindfile2328.
        /// </summary>
        private void CrudCall()
        {
            
            Crud.SearchFunc = () =>
            {
                SearchClick();
                return true;
            };
            Crud.SaveFunc = () =>
            {
                SaveData();
                return true;
            };
             if (_OptionType == "brImpindfile2328")
             Crud.FindReplFunc = CommandFindRepl;

            Crud.ImportFunc = () =>
            {
                ImportClick();
                return true;
            };
            Crud.InfoFunc = () =>
            {
                InfoClick();
                return true;

            };
            Crud.ClearDataFunc = () =>
            {
                CLearClick();
                return true;
            };
            
        }
        #region Grid column Generator

        //To open Find ClientCode and Replace Client Code
        private bool CommandFindRepl()
        {
            if (tbAutoUploadResponse.SelectedItem != null)
            {
                string ItemName = (tbAutoUploadResponse.SelectedItem as TabItem).Name;
                ItemName = ItemName.Replace("tbiAutoRes", "dgAuotResp");
                var temp = LayoutHelper.FindElementByName(LayGrp, ItemName) as GridControl;
                if (temp != null && temp.SelectedItem != null)
                {
                    _AutoTranSelectedRow = (ModAutoUploadResponse)temp.SelectedItem;
                    ShowFindReplaceWindow();
                }
            }
            return true;

        }

        //Generate Column Details to Auto Trason's Column    
        private void GridColumnGenerator(GridControl dgAutoResponse,string BookCode,string Operation)
        {

            SearchBox sBox = new SearchBox();
            string SecHeaderName = "Exchange|Order Number|Order Time|Trade Number|Trade Time|Terminal|Ctcl Terminal ID|Scrip Code|Scrip Name|Txn. Type|Strike Price|Option Type|Buy/Sell|Lot Qty|Quantity|Market Rate|Client Code|Client Name|Branch|Net Rate|Brok Cont|Trade Status|Reason Failure|Edit Flag|Old Client|Product|AOPOFLAG|Trading Member|Row No";
            string SecHeaderWidth = "80|120|70|90|70|100|100|100|150|50|80|50|40|80|80|80|80|150|50|80|80|100|250|20|80|40|40|70|40";
            string SecFormatMask = "C|C|C|C|C|C|C|C|C|C|NR|C|C|N4|N4|N4|C|C|C|N4|N4|C|C|NR|C|NR|NR|C|NR";
            string SecHeaderSource = "CEXCHANGE|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|CTERMINAL|CCTCLTERMINALID|CSCRIPCODE|CSCRIPNAME|CSAUDATYPE|NSTRIKEPRICE|COPTIONTYPE|CBUYSELL|nLotquantity|NQUANTITY|NMARKETRATE|CCLIENTCODE|CCLIENTNAME|CBRCODE|NFINALRATE|NBROKPERCONTRACT|CTRADESTATUS|CREASONFORFAILURE|NENABLEEDITING|COLDCLIENTID|NPRODUCTCODE|NAOPOFLAG|CTRADINGMEMBERCODE|RowNo";
            string SecVisibleIndex = "N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
            string SecFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            if (BookCode == "FU")
            {

                if (Operation == "MC" || Operation == "XC" || Operation == "UC" || Operation == "FX" || Operation == "X" || Operation == "M" || Operation == "U")
                    SecVisibleIndex = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                else
                    SecVisibleIndex = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                SecFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            }
            sBox.Generate(SecHeaderName, SecHeaderSource, SecVisibleIndex, SecHeaderWidth, SecFormatMask, SecFixed, dgAutoResponse, "", false, "", "");
            // Only the client code and net rate columns are editable, and dgView_ShowingEditor
            // further limits them per row.
            dgAutoResponse.Columns["CCLIENTCODE"].AllowEditing = dgAutoResponse.Columns["NFINALRATE"].AllowEditing = DefaultBoolean.True;
            TextEditSettings IAG_AliasNameEditSettings = new TextEditSettings();
            // The mask takes 1 to 10 characters from uppercase letters, digits and the listed
            // symbols; lowercase letters are refused.
            IAG_AliasNameEditSettings.MaskType = MaskType.RegEx;
            IAG_AliasNameEditSettings.Mask = @"[A-Z0-9~!@#$^*()+={}:;./?]{1,10}";
            dgAutoResponse.Columns["CCLIENTCODE"].EditSettings = IAG_AliasNameEditSettings;
            dgAutoResponse.Columns["COPTIONTYPE"].DisplayTemplate =
            Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            dgAutoResponse.Columns["NSTRIKEPRICE"].DisplayTemplate =
          Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            dgAutoResponse.Columns["CSAUDATYPE"].DisplayTemplate =
          Resources["OpnTypExAsColumnTemplate1"] as ControlTemplate;
            dgAutoResponse.Columns["CREASONFORFAILURE"].CellTemplate = Resources["ToolTemp"] as DataTemplate;
        }

        #endregion

        #region Autotrade Upload Bselsino import



        /// <summary>
        /// Loads the settlement rows for the chosen date. Helper.DateCheck gates the call against
        /// the company year. A date after the licence date shows a message and loads nothing; the
        /// licence date itself is allowed.
        /// </summary>
        private void FillExchangeDetails()
        {
                if (!Helper.DateCheck( dtTransactionDate ,dtTransactionDate,CurrentCompany.Startdate, CurrentCompany.Enddate, null,true))
                    return;
            var eDate = DateTime.ParseExact(CurrentCompany.dLicencedt, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            if (DateTime.Compare(dtTransactionDate.DateTime.Date, eDate) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within License");
            }
            else
            {
                // IsLoading stays on until loSrv_getSettlementmasterCompleted clears it.
                IsLoading = true;
                tnAngleSelection = 98;
                loSrv = ServiceFactory.CreateSystemSupportClient();
                loSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loSrv_getSettlementmasterCompleted);
                loSrv.getSettlementmasterAsync(tnDatasessionid, tnAngleSelection, tcExchCode, tcBookType, tnSettleNo, dtTransactionDate.DateTime, strRoleName, true);
            }
        }

        /// <summary>
        /// Starts an upload of one local file through UploadProgressBar and returns its bare name
        /// straight away, before the upload finishes. Completion and errors arrive through the two
        /// UploadProgressBar handlers. If the file cannot be opened, the error is logged and null
        /// is returned.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                System.IO.Stream file = null;
                file = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(FileName, file, null));
                // The handler address is built from the application's service URL by replacing
                // "/service1.svc" with the handler path.
                UploadProgressBar.WebHandlerUri = new Uri(((App)App.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                IsLoading = true;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        private void oUpload_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {

        }

        private void oUpload_UploadError(object sender, UploadErrorEventArgs e)
        {

        }

        /// <summary>
        /// After a file upload only Import is enabled; Search and Save stay off.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            EnableDisable(false, false, true);
            IsLoading = false;
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }


        private void EnableDisable(bool Search, bool Save, bool Import)
        {
            Crud.EnableButton(ButtonType.Search, Search);
            Crud.EnableButton(ButtonType.Save, Save);
            Crud.EnableButton(ButtonType.Import, Import);
        }

        /// <summary>
        /// Imports the rows that have NSelect set. It records a history entry, commits pending grid
        /// edits, and checks that non-main rows have a member code and no selected row has a null
        /// file name. Then the selection is serialized, compressed and uploaded. OptionName
        /// "Import" makes the upload completion call GetClAuotTrdUploadAsync.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                // The history entry is written before any check, so a refused import is still
                // recorded.
                callOptionHistory(_OptionType);
                // CommitEditing makes a checkbox that is still being edited count towards the
                // selection.
                vwClTrnUpload.CommitEditing();
                loSelect = _AutoTranUpload.Where(row => row.NSelect == true).ToList();

                if (loSelect != null && loSelect.Count > 0)
                {
                    // Non-main rows (cMainmember "N") without a MemberCode block the whole import.
                    if (loSelect.Where(x => x.cMainmember == "N" && string.IsNullOrWhiteSpace(x.MemberCode)).Count() > 0)
                    {
                        MessageHelper.Show("Member code has not been selected", "Memeber code Problem");
                        return;
                    }

                    var emptyFileName = loSelect.Where(x => x.CFILENAME == null).ToList();
                    if (emptyFileName.Count > 0)
                    {
                        MessageHelper.Show("Please Enter File Name", "File Name Problem");
                        // Focus moves to the file-name column after the message has been handled.
                        this.Dispatcher.BeginInvoke(() =>
                            {
                                grdClTrnUplod.CurrentColumn = grdClTrnUplod.Columns["CFILENAME"];
                            });
                        return;
                    }

                    IsLoading = true;
                    // The timer runs until the import completion stops it.
                    myFlipper.StartTimer();
                    lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                    var objList = loSelect; 
                    var bytes = ServerSerialization.Client.Serialize(objList);
                    byte[] objMemStrm = DeCompressor.GetCompressedByteArray(bytes);
                    OptionName = "Import";
                    objUploader = new Uploader(lcXmlFileName, objMemStrm);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
                else
                {
                    MessageHelper.Show("Please Select Grid Data", "Data Selection Problem", MsgBoxBtnType.OK);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grdClTrnUplod.Focus();
                    });
                    return;
                }
            }
            catch (Exception ex)
            {
                EnableDisable(true, false, true);
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Records which option was imported and for which date, in dd/MM/yyyy form. An unknown
        /// option keeps the previous menu values. The request is sent without a completion handler,
        /// so its result is not checked.
        /// </summary>
        private void callOptionHistory(string _OptionType)
        {
            switch (_OptionType)
            {
                case "brImpindfile2328":
                    MainMenu = "System Support";
                    MenuName = "Import Data Files-Auto Trade Upload-Trans Date: " + dtTransactionDate.DateTime.ToString("dd/MM/yyyy") + "-Import Click";
                    nAspUniqueid = 2328;
                    break;
                case "braddonpart21999":
                    MainMenu = "General Utilities";
                    MenuName = "Addon Utilities (II)-Omnesys Trade File-Trans Date: " + dtTransactionDate.DateTime.ToString("dd/MM/yyyy") + "-Import Click";
                    nAspUniqueid = 21999;
                    break;
                case "braddonpart21839":
                    MainMenu = "General Utilities";
                    MenuName = "Addon Utilities (II)-Passive Orders-Trans Date: " + dtTransactionDate.DateTime.ToString("dd/MM/yyyy") + "-Import Click";
                    nAspUniqueid = 21839;
                    break;
            }
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync(MainMenu, MenuName, nAspUniqueid, null);
        }

        /// <summary>
        /// Shows the upload error and ends loading. The handler detaches itself, so one uploader
        /// reports only its first error.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }



        /// <summary>
        /// Saves the editable rows (NENABLEEDITING 1) of the visible tab's grid. Every editable row
        /// must have a client name that is neither empty nor "In Process", otherwise nothing is
        /// saved. The rows are uploaded with OptionName "SaveData", and the completion calls
        /// TradeuploadAsync for the tab's settlement row.
        /// </summary>
        private void SaveData()
        {
            try
            {
                if (tbAutoUploadResponse.SelectedItem == null)
                    return;

                string ItemName = (tbAutoUploadResponse.SelectedItem as TabItem).Name;
                ItemName = ItemName.Replace("tbiAutoRes", "dgAuotResp");

                var dgObj = LayoutHelper.FindElementByName(LayGrp, ItemName) as GridControl;

                if (dgObj == null)
                    return;

                var tmpList = ((List<ModAutoUploadResponse>)dgObj.ItemsSource).ToList();

                var selectedList = ((List<ModAutoUploadResponse>)dgObj.ItemsSource).Where(row => row.NENABLEEDITING == 1).ToList();
                var selectedListWithClientcode = ((List<ModAutoUploadResponse>)dgObj.ItemsSource).Where(row => row.NENABLEEDITING == 1 && row.CCLIENTNAME != "" && row.CCLIENTNAME != "In Process").ToList();

                // Differing counts mean at least one editable row has no resolved client; the
                // message names the grid with its prefix removed, for example "EX1_C".
                if (selectedList.Count != selectedListWithClientcode.Count)
                {
                    MessageHelper.Show(ItemName.Replace("dgAuotResp", "") + " Account code details does not exist");
                    return;
                }

                if (selectedListWithClientcode != null && selectedListWithClientcode.Count > 0)
                {
                        IsLoading = true;
                        lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                        var objList = selectedListWithClientcode;
                        var bytes = ServerSerialization.Client.Serialize(objList);
                        byte[] objMemStrm = DeCompressor.GetCompressedByteArray(bytes);
                        OptionName = "SaveData";
                        objUploader = new Uploader(lcXmlFileName, objMemStrm);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                }
                else
                {
                    // No editable rows means nothing is left to send.
                    MessageHelper.Show("Trade Details already saved");
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
        
        #region Ud Search Window Events
        /// <summary>
        /// Subscribes SearchDone again after the dialog closes, removing it first so only one
        /// subscription remains.
        /// </summary>
        private void gcUds_Closed(object sender, EventArgs e)
        {
            try
            {
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the search finishes with a selected entry, its AccountCode is written into the
        /// client-code cell of the focused row in the visible tab's grid, and the dialog is hidden.
        /// </summary>
        private void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Search obj = ((DataControlBase)gcUds.GridControl).SelectedItem as Search;
                    if (obj != null)
                    {
                        completedWork = false;
                        var TmPcmap = tbAutoUploadResponse.SelectedItem as TabItem;
                        string ItemName = TmPcmap.Name;
                        ItemName = ItemName.Replace("tbiAutoRes", "dgAuotResp");
                        GridControl AutoTradTemp = (GridControl)LayoutHelper.FindElementByName(LayGrp, ItemName);

                        AutoTradTemp.SetCellValue(AutoTradTemp.View.FocusedRowHandle, AutoTradTemp.Columns["CCLIENTCODE"], obj.AccountCode);
                        gcUds.Hide();
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// To Search
        /// </summary>
        /// <param name="p_Filter"></param>
        private void SearchClick(string p_Filter)
        {
            try
            {
                GridColumnGenerator();
                gcUds.GridControl.ShowLoadingPanel = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.CashBankPaySearchCompleted += (srv, e) =>
                {
                    gcUds.GridControl.ShowLoadingPanel = false;
                    List<Model.Search> response = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.Search>>(e.Result, out response, true, "", ""))
                    {
                        gcUds.GridControl.ItemsSource = response;
                    }
                };
                loWebSrv.CashBankPaySearchAsync(p_Filter, "", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Find Click Client Code Events
        /// <summary>
        /// Copies the Str1 value of the dialog's focused row into the client-code cell of the
        /// focused row in the visible tab's grid.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
                var TmPcmap1 = tbAutoUploadResponse.SelectedItem as TabItem;
                string ItemName1 = TmPcmap1.Name;
                ItemName1 = ItemName1.Replace("tbiAutoRes", "dgAuotResp");
                GridControl AutoTradTemp1 = (GridControl)LayoutHelper.FindElementByName(LayGrp, ItemName1);
                AutoTradTemp1.SetCellValue(AutoTradTemp1.View.FocusedRowHandle, AutoTradTemp1.Columns["CCLIENTCODE"], gcUds.GridControl.GetCellValue(gcUds.GridControl.View.FocusedRowHandle, gcUds.Columns["Str1"]));
        }

        /// <summary>
        /// Turns the clicked filter button into a WHERE fragment; "Refresh" and "Confirm" are
        /// ignored. "All" gives no filter. "0-9" keeps accounts whose first character has an ASCII
        /// code below 65 or above 90, so "5ABC" (53) is kept. Any other caption becomes a prefix
        /// match, for example "K" gives "like 'K%'", with single quotes doubled.
        /// </summary>
        private void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcWhere = string.Empty;
                string lcStr = ((global::System.Windows.Controls.ContentControl)sender).Content.ToString();
                if (lcStr != "Refresh" & lcStr != "Confirm")
                {
                    if (lcStr == "All")
                        lcWhere = "";
                    else if (lcStr == "0-9")
                        lcWhere = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                    else
                        lcWhere = "And Ldfibs.Fibsacct like '" + lcStr.Replace("'", "''") + "%' ";
                    SearchClick(lcWhere);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Lays out the eight client columns of the search dialog from parallel "|"-separated
        /// lists, matched by position.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";
                string SecHeaderName = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                string SecHeaderSource = "AccountCode|AccountName|BranchCode|TerminalCode|SubFamily|Family|DealerCode|SubCode";
                string SecVisibleIndex = "Y|Y|Y|Y|Y|Y|Y|Y";
                string SecHeaderWidth = "100|250|90|90|90|90|90|90";
                string SecFormatMask = "C|C|C|C|C|C|C|C|";
                string SecFixed = "N|N|N|N|N|N|N|N|";
                SearchBox sBox = new SearchBox();
                sBox.Generate(SecHeaderName, SecHeaderSource, SecVisibleIndex, SecHeaderWidth, SecFormatMask, SecFixed, gcUds.GridControl, "", false, "", "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        
        #region WebServiceEvents


        #region Server Events
        /// <summary>
        /// Warns when a line is shorter than the 223 characters of a full record, but returns the
        /// line unchanged; only a null return (end of file) stops the caller.
        /// </summary>
        private string FileCheck(string ReadLine)
        {
            string lcRead = ReadLine;
            if (lcRead != null)
            {
                if (lcRead.Length < 223)
                {
                    MessageHelper.Show("File is not in correct format");
                    IsLoading = false;
                }
            }
            return ReadLine;
        }

        /// <summary>
        /// Text form (ddMMMyyyy) of the last date whose rows were loaded;
        /// dtTransactionDate_Validate compares against it.
        /// </summary>
        string tcTranDtChk = string.Empty;
        /// <summary>
        /// Same net-rate request as CallNetRate, but for the find-replace row and the typed new
        /// code. Its user state carries no split flag, so the reply always goes to the tab grid. In
        /// the auto-trade title an empty new code sends nothing.
        /// </summary>
        private void CheckClientCodeExistance()
        {
            if (tcMnuOptionName == "Auto Trade Upload")
                if (string.IsNullOrWhiteSpace(txtNewClientCode.Text))
                    return;

            int curTabIndx = tbAutoUploadResponse.SelectedIndex;

            string Exchange = ExchBokSet[curTabIndx].CEXCHANGE;
            string Operation = ExchBokSet[curTabIndx].COPERATION;
            string BOOKTYPE = ExchBokSet[curTabIndx].CBOOKTYPECODE;
            double BrokeragePerContract = 0;
            string ClientCode = txtNewClientCode.Text;
            string MemberCode = string.Empty;
            string ScripCode = _AutoTranSelectedRow.CSCRIPCODE;
            DateTime dTrandate = dtTransactionDate.DateTime;
            string BuySell = _AutoTranSelectedRow.CBUYSELL;
            double Marketrate = _AutoTranSelectedRow.NMARKETRATE;
            double AddonBrokerage = 0;
            string Param = "";
            double Quantity = _AutoTranSelectedRow.NQUANTITY;
            string RowNo = _AutoTranSelectedRow.RowNo.ToString() + "|" + Exchange + "_" + ExchBokSet[curTabIndx].CBOOKTYPECODE.Trim();
            loSrv = ServiceFactory.CreateSystemSupportClient();
            IsLoading = true;
            loSrv.fn_getclientnetrateCompleted += new EventHandler<fn_getclientnetrateCompletedEventArgs>(loSrv_fn_getclientnetrateCompleted);
            loSrv.fn_getclientnetrateAsync(Exchange, Operation, BOOKTYPE, BrokeragePerContract, ClientCode, MemberCode, ScripCode, dTrandate, BuySell
                                            , Marketrate, AddonBrokerage, Param, Quantity, RowNo);
        }

        /// <summary>
        /// Counts the lines of a text file by reading it to the end; the reader is closed by the
        /// using block.
        /// </summary>
        private int GetLineCount(FileInfo vFileInfo)
        {
            int lnLineCount = 0;
            using (StreamReader streamReader = vFileInfo.OpenText())
            {
                while (streamReader.ReadLine() != null)
                {
                    lnLineCount++;
                }
            }
            return lnLineCount;
        }

        /// <summary>
        /// Reads the brokerage limit from the first firm record. When the call fails or gives 0,
        /// the limit becomes 2.5 percent.
        /// </summary>
        private void loWebSrv_GetfirmBehaviourCompleted(object sender, GetfirmBehaviourCompletedEventArgs e)
        {
            loWebSrv.GetfirmBehaviourCompleted -= loWebSrv_GetfirmBehaviourCompleted;
            List<FirmBehaviour> objfirm = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<FirmBehaviour>>(e.Result, out objfirm, false, "", ""))
            {
                if (objfirm != null && objfirm.Count > 0)
                    tnMaxbrokallowed = objfirm[0].nMaxbrokallowed;
            }
            if (tnMaxbrokallowed == 0)
                tnMaxbrokallowed = 2.5;
        }
        /// <summary>
        /// Writes the client name, net rate (also stored as the original rate), brokerage and
        /// branch into the row given by the user state. The reply must contain "|" after its first
        /// character. The row number is used as a list index, so it relies on RowNo matching the
        /// row's position, which SplitData's renumbering keeps true.
        /// </summary>
        private void loSrv_fn_getclientnetrateCompleted(object sender, fn_getclientnetrateCompletedEventArgs e)
        {
            loSrv.fn_getclientnetrateCompleted -= loSrv_fn_getclientnetrateCompleted;
            IsLoading = false;
            int RowId = 0;
            try
            {
                string ItemName = string.Empty;
                if (e.Error == null)
                {
                    if (e.Result != null && e.Result.IndexOf("|") > 0)
                    {
                        if (e.UserState != null)
                        {
                            string[] UserSateSplit = e.UserState.ToString().Split(new string[] { "|" }, StringSplitOptions.None);
                            RowId = Convert.ToInt32(UserSateSplit[0]);
                            ItemName = "dgAuotResp" + UserSateSplit[1];
                            string[] Result = e.Result.Split(new string[] { "|" }, StringSplitOptions.None);

                            GridControl loGrid = null;
                            // A grid name containing "Split" sends the reply to the split window's
                            // grid instead of a tab grid.
                            if (UserSateSplit[1].Contains("Split"))
                                loGrid = dgAuotSplit;
                            else
                                loGrid = LayoutHelper.FindElementByName(LayGrp, ItemName) as GridControl;

                            List<ModAutoUploadResponse> _modresp = loGrid.ItemsSource as List<ModAutoUploadResponse>;
                            if (_modresp != null)
                            {
                                _modresp[RowId].CCLIENTNAME = Result[0].ToString();
                                _modresp[RowId].NFINALRATE = _modresp[RowId].NORIGFINALRATE = Convert.ToDouble(Result[1]);
                                _modresp[RowId].NBROKPERCONTRACT = Convert.ToDouble(Result[2]);
                                _modresp[RowId].CBRCODE = Convert.ToString(Result[3]);
                            }
                            loGrid.RefreshData();
                            // Focus goes back to the client-code column after the grid has been
                            // refreshed.
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                loGrid.Focus();
                                loGrid.CurrentColumn = loGrid.Columns["CCLIENTCODE"];

                            });
                        }
                    }
                }
                else if (e.Error.Message.Contains("Client code does not exist in the Master")
                       && e.UserState != null)
                {
                    string[] UserSateSplit = e.UserState.ToString().Split(new string[] { "|" }, StringSplitOptions.None);
                    RowId = Convert.ToInt32(UserSateSplit[0]);
                    ItemName = "dgAuotResp" + UserSateSplit[1];

                    GridControl loGrid = null;
                    if (UserSateSplit[1].Contains("Split"))
                        loGrid = dgAuotSplit;
                    else
                        loGrid = LayoutHelper.FindElementByName(LayGrp, ItemName) as GridControl;



                    var Dr = MessageHelper.Show(e.Error.Message);
                    if (Dr == ErrorWindow.Result.OK)
                    {

                        this.Dispatcher.BeginInvoke(() =>
                        {
                            loGrid.Focus();
                            loGrid.View.FocusedRowHandle = RowId;
                            loGrid.CurrentColumn = loGrid.Columns["CCLIENTCODE"];
                        });
                    }
                }
                else
                    MessageHelper.Show(e.Error.Message);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sample-file definitions from the settlement load, used by FindSampleFiles; set only for
        /// the auto-trade and braddonpart21999 titles.
        /// </summary>
        List<SampleFiles> loSampleFiles = null;
        /// <summary>
        /// Binds the settlement rows once the rights check passes. For "Passive Trades Upload" only
        /// operation B rows outside books FU, YA, YF and FB, plus MC rows of book FU, are kept; for
        /// example B/C stays and B/FU is dropped. Every kept row is stamped with the menu title,
        /// file types and member codes are loaded, and rows whose stored path still exists are
        /// uploaded at once.
        /// </summary>
        private void loSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            this.loSrv.getSettlementmasterCompleted -= new System.EventHandler<FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs>(this.loSrv_getSettlementmasterCompleted);
            try
            {
                this.IsLoading = false;
                List<Model.ModSettleExchMast> objModSettleExchMast = null;
                if (e.Error == null && e.UserState != null && (bool)e.UserState && e.Error != null)
                {
                    if (dtTransactionDate != null)
                        dtTransactionDate.Focus();
                    return;
                }
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ModSettleExchMast>>(e.Result, out objModSettleExchMast, true, "", ""))
                {
                    // Without the right, a message is shown and the rows are not bound.
                    if (tcMnuOptionName == "Auto Trade Upload")
                    {
                        loSampleFiles = e.loSampleFiles;
                        SaveButton = e.SaveButton;
                        if (!SaveButton)
                        {
                            MessageHelper.Show("You do not have rights to access this option");
                            return;
                        }
                    }
                    else if (tcMnuOptionName == "Omnesys Trade File" || tcMnuOptionName == "Passive Trades Upload")
                    {
                        if (tcMnuOptionName == "Omnesys Trade File")
                            loSampleFiles = e.loSampleFiles;
                        ImportButton = e.SaveButton;
                        if (!ImportButton)
                        {
                            MessageHelper.Show("You do not have rights to access this option");
                            return;
                        }
                    }
                    if (objModSettleExchMast != null)
                    {
                        if (tcMnuOptionName == "Passive Trades Upload")
                        {
                            _AutoTranUpload = objModSettleExchMast.Where(x => (x.COPERATION == "B" && x.CBOOKTYPECODE != "FU" && x.CBOOKTYPECODE != "YA" && x.CBOOKTYPECODE != "YF" && x.CBOOKTYPECODE != "FB") || (x.COPERATION == "MC" && x.CBOOKTYPECODE == "FU")).ToList();
                        }
                        else
                        {

                            _AutoTranUpload = objModSettleExchMast;
                        }
                        foreach (ModSettleExchMast obj1 in _AutoTranUpload)
                        {
                            obj1.OPTIONNAME = tcMnuOptionName;
                        }
                        if (grdClTrnUplod != null)
                        {
                            grdClTrnUplod.ItemsSource = _AutoTranUpload;
                            // Fifteen file types are offered in the file-type column;
                            // vwClTrnUpload_CellValueChanged refuses those that do not suit the
                            // row's operation and book type.
                            List<ModSettleExchMast> ltRoundCode = new List<ModSettleExchMast>();
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Member" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Terminal" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "FT Diet Terminal" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "FTP" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "CSV" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Convert to CSV" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "EX/AS" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "CloseOut" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Shortage" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "ODIN Terminal" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Bond" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Member0DM" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "LTM File" });

                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "Clearing" });
                            ltRoundCode.Add(new ModSettleExchMast() { CFILETYPE = "LTM API" });

                            ComboBoxEditSettings roundingRule= new ComboBoxEditSettings();
                            roundingRule.DisplayMember = "CFILETYPE";
                            roundingRule.ValueMember ="CFILETYPE";
                            roundingRule.ItemsSource = ltRoundCode;
                            roundingRule.AutoComplete = true;
                            cFileType.EditSettings = roundingRule;
                            leMemberCode.ItemsSource = e._clientList;
                        }
                        EnableDisable(false, false, false);
                        // A row whose stored path still exists is ticked, made current and
                        // uploaded through btnUploader_Click. btnUploader_Click reads
                        // SelectedItem, so the row must be selected first. A missing path is
                        // cleared instead.
                        foreach (ModSettleExchMast obj in _AutoTranUpload.Where(x => !string.IsNullOrWhiteSpace(x.CFILENAME)))
                        {
                            ModSettleExchMast obj1 = obj;
                            try
                            {
                                if (File.Exists(obj1.CFILENAME))
                                {
                                    obj1.NSelect = true;
                                    grdClTrnUplod.Columns["CFILETYPE"].AllowEditing = DefaultBoolean.True;
                                    grdClTrnUplod.SelectedItem = grdClTrnUplod.CurrentItem = obj1;
                                    btnUploader_Click(null, null);
                                }
                                else
                                    obj1.CFILENAME = "";
                            }
                            catch (Exception ex)
                            {
                                MessageHelper.Show(ex.Message);
                            }
                        }
                    }
                    // The exchange code given to the constructor filters the grid to that
                    // exchange.
                    if (_OptionType == "brImpindfile2328")
                    {
                        if (!string.IsNullOrWhiteSpace(Exchange))
                            if (grdClTrnUplod != null)
                                grdClTrnUplod.Columns["CEXCHANGE"].AutoFilterValue = Exchange.ToString().Trim();
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        string MainMenu = string.Empty;
        string MenuName = string.Empty;
        int nAspUniqueid = 0;

        /// <summary>
        /// Shared completion for every objUploader upload, branching on OptionName. It continues
        /// only when the item state reads "Uploaded". Import asks the service to process the
        /// selection, SaveData asks it to store the visible tab's trades, and FindReplace asks it
        /// to apply a new client code to the uploaded rows.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {

                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                loWebServer = ServiceFactory.CreateSystemSupportClient();

                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    if (OptionName == "Import")
                    {
                        // The import date comes from the first settlement row, not from the date
                        // field; in preload mode they are the same.
                        string _SelectedDate = _AutoTranUpload[0].DTRANDATE.ToString("dd/MM/yyyy");
                        loWebServer.GetClAuotTrdUploadCompleted -= loWebServer_GetClAuotTrdUploadCompleted;
                        loWebServer.GetClAuotTrdUploadCompleted += new EventHandler<GetClAuotTrdUploadCompletedEventArgs>(loWebServer_GetClAuotTrdUploadCompleted);
                        loWebServer.GetClAuotTrdUploadAsync(lcXmlFileName.Replace(".txt", ".xml"), _SelectedDate,tcMnuOptionName);

                        // The response tabs become visible for brImpindfile2328 and
                        // braddonpart21999 while the result is being built.
                        if (_OptionType == "brImpindfile2328"
                            || _OptionType == "braddonpart21999"
                            )
                            LayGrp.Visibility = Visibility.Visible;

                    }
                    else if (OptionName == "SaveData")
                    {
                        // The save request takes its exchange, book, settlement number, operation,
                        // date and member code from the visible tab's ExchBokSet entry. The user
                        // state is the tab name without its "tbiAutoRes" prefix, which appears in
                        // the success message.
                        int curTabIndx = tbAutoUploadResponse.SelectedIndex;
                        string ItemName = (tbAutoUploadResponse.SelectedItem as TabItem).Name;
                        ItemName = ItemName.Replace("tbiAutoRes", "");
                        string exchange = ExchBokSet[curTabIndx].CEXCHANGE;
                        string booktype = ExchBokSet[curTabIndx].CBOOKTYPECODE;
                        int settleNo = ExchBokSet[curTabIndx].NSETTLEMENTNO;
                        string uploadedFile = e.ItemInfo.Name;
                        string operation = ExchBokSet[curTabIndx].COPERATION;
                        DateTime dTranDate = ExchBokSet[curTabIndx].DTRANDATE;
                        string lcBooktype = ExchBokSet[curTabIndx].CBOOKTYPE;
                        string MemberCode = ExchBokSet[curTabIndx].MemberCode;
                        loWebServer.TradeuploadCompleted -= loWebServer_TradeuploadCompleted;
                        loWebServer.TradeuploadCompleted += new EventHandler<TradeuploadCompletedEventArgs>(loWebServer_TradeuploadCompleted);
                        loWebServer.TradeuploadAsync(exchange, booktype, settleNo, uploadedFile, operation, dTranDate, lcBooktype,MemberCode,false, ItemName);

                    }
                    else if (OptionName == "FindReplace")
                    {

                        int curTabIndx = tbAutoUploadResponse.SelectedIndex;
                        string exchange = ExchBokSet[curTabIndx].CEXCHANGE;
                        string operation = ExchBokSet[curTabIndx].COPERATION;
                        string booktype = ExchBokSet[curTabIndx].CBOOKTYPECODE;
                        int settleNo = ExchBokSet[curTabIndx].NSETTLEMENTNO;
                        string uploadedFile = e.ItemInfo.Name;
                        string GridContrlName = string.Empty;
                        string NewClientCode = string.Empty;
                        var obje = e.ItemInfo.Name.Split(new string[] { "¥" }, StringSplitOptions.None);
                        if (obje != null && obje.Count() > 1)
                        {
                            GridContrlName = obje[0];
                            NewClientCode = obje[1];
                        }
                        string lcOperation = ExchBokSet[curTabIndx].COPERATION;
                        // The loading panel stays up until UpdateClientNameWithNetRateCompleted
                        // clears it.
                        StartLoadingPanel("Fetching Data for " + GridContrlName);
                        DateTime dtrandate = dtTransactionDate.DateTime;

                        loWebServer.UpdateClientNameWithNetRateCompleted += new EventHandler<UpdateClientNameWithNetRateCompletedEventArgs>(loWebServer_UpdateClientNameWithNetRateCompleted);
                        loWebServer.UpdateClientNameWithNetRateAsync(uploadedFile, "", GridContrlName, exchange, lcOperation, booktype, dtrandate, NewClientCode);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// To update for the uploaded file
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void loWebServer_TradeuploadCompleted(object sender, TradeuploadCompletedEventArgs e)
        {
                loWebServer.TradeuploadCompleted -= loWebServer_TradeuploadCompleted;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.Result)
                    {
                        Crud.EnableButton( ButtonType.Save, false);
                        Crud.EnableButton(ButtonType.Import, false);

                        MessageHelper.Show(e.UserState + " Trade file updated successfully");
                    }
                }
        }
        /// <summary>
        /// Copies the client code, name, net rate, brokerage and branch from each returned row into
        /// the row with the same RowNo in the grid named by the user state. Returned rows with no
        /// match are skipped.
        /// </summary>
        private void loWebServer_UpdateClientNameWithNetRateCompleted(object sender, UpdateClientNameWithNetRateCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            loWebServer.UpdateClientNameWithNetRateCompleted -= loWebServer_UpdateClientNameWithNetRateCompleted;
            List<ModAutoUploadResponse> objMain = new List<ModAutoUploadResponse>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ModAutoUploadResponse>>(e.Result, out objMain, true, "", ""))
            {
                if (objMain != null)
                {

                    GridControl loGrd = null;
                    string ItemName = "";
                    string[] tcDetails = null;
                    if (!string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)))
                    {
                        ItemName = Convert.ToString(e.UserState);
                        if (!string.IsNullOrWhiteSpace(ItemName))
                            loGrd = LayoutHelper.FindElementByName(LayGrp, ItemName) as GridControl;
                        if (loGrd != null)
                        {
                            List<ModAutoUploadResponse> MainList = loGrd.ItemsSource as List<ModAutoUploadResponse>;
                            if (MainList != null && MainList.Count > 0)
                            {
                                StartLoadingPanel("Updating Client Details..");

                                foreach (ModAutoUploadResponse UpdatedRecord in objMain)
                                {
                                    ModAutoUploadResponse RecordFoundInMainList = MainList.Where(x => x.RowNo == UpdatedRecord.RowNo).FirstOrDefault();
                                    if (RecordFoundInMainList != null)
                                    {
                                        RecordFoundInMainList.CCLIENTCODE = UpdatedRecord.CCLIENTCODE;
                                        RecordFoundInMainList.CCLIENTNAME = UpdatedRecord.CCLIENTNAME;
                                        RecordFoundInMainList.NFINALRATE = UpdatedRecord.NFINALRATE;
                                        RecordFoundInMainList.NBROKPERCONTRACT = UpdatedRecord.NBROKPERCONTRACT;
                                        RecordFoundInMainList.CBRCODE = UpdatedRecord.CBRCODE;
                                    }
                                }
                                loGrd.RefreshData();
                            }
                        }
                    }
                }
            }
            IsLoading = false;
        }

        /// <summary>
        /// To handle the events after uploaded success
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void loWebServer_GetClAuotTrdUploadCompleted(object sender, GetClAuotTrdUploadCompletedEventArgs e)
        {
            try
            {


                loWebServer.GetClAuotTrdUploadCompleted -= loWebServer_GetClAuotTrdUploadCompleted;
                IsLoading = false;
                bool Succeess = false;
                string ViewDetails = string.Empty;
                long totRecords = 0;
                long failedRecords = 0;
                List<ListContainer> Result = null;
                int count = 0;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out Result, true, "", ""))
                {
                    if (Result != null)
                    {
                        List<ModAutoUploadResponse>
                        objMain = null;
                        // Recomputed from _AutoTranUpload so position i matches Result[i]; this
                        // relies on the selection being unchanged since the upload.
                        List<ModSettleExchMast> loSelect = null;
                        if (e.UserState.ToString() == "Auto Trade Upload" || e.UserState.ToString() == "Omnesys Trade File")
                        {

                            loSelect = _AutoTranUpload.Where(row => row.NSelect == true).ToList();
                            if (Result != null && Result.Count > 0)
                            {
                                if (e.UserState.ToString() == "Auto Trade Upload" || e.UserState.ToString() == "Omnesys Trade File")
                                {
                                    // Success means at least one trade list (not counting the last
                                    // element) has rows; only then are the old tabs and their
                                    // ExchBokSet entries cleared.
                                    for (int i = 0; i < Result.Count; i++)
                                    {
                                        if (i < Result.Count - 1)
                                        {
                                            var objMm = DeCompressor.Execute<List<ModAutoUploadResponse>>(Result[i].ListItem, "");
                                            if (objMm != null && objMm.Count > 0)
                                                Succeess = true;
                                        }
                                    }
                                    if (Succeess)
                                    {
                                        int Count = tbAutoUploadResponse.Items.Count;
                                        tbAutoUploadResponse.Items.Clear();
                                        ExchBokSet.Clear();
                                    }
                                }
                                else
                                {
                                    dgAutoResponse.Visibility = System.Windows.Visibility.Collapsed;
                                    tbiBseUpload.Visibility = Visibility.Collapsed;
                                }
                            }
                        }
                        // Position of the settlement list at the end of the result; for example, a
                        // result of 4 lists gives 3 trade tabs at the most.
                        int tbiType = 0;
                        tbiType = Result.Count - 1;
                        bool IsAuotResGridFocus = true;

                        string GridItemName = string.Empty;
                        for (int i = 0; i < Result.Count; i++)
                        {
                            if (i < tbiType)
                            {
                                if (e.UserState.ToString() == "Auto Trade Upload" || e.UserState.ToString() == "Omnesys Trade File")
                                {
                                    objMain = DeCompressor.Execute<List<ModAutoUploadResponse>>(Result[i].ListItem, "");
                                    TabItem tbiAutoResChild = new TabItem();
                                    GridControl dgAutoResChild = new GridControl();
                                    var view = new AppControls.EvraNex();

                                    if (objMain != null && objMain.Count > 0)
                                    {
                                        Crud.EnableButton(ButtonType.Save, SaveButton);
                                        // Tab "tbiAutoRes" and grid "dgAuotResp" names share the
                                        // suffix exchange + "_" + book; the tab name is mapped to
                                        // the grid name whenever the visible grid is needed.
                                        tbiAutoResChild.Name = "tbiAutoRes" + loSelect[i].CEXCHANGE + "_" + loSelect[i].CBOOKTYPECODE.Trim();
                                        tbiAutoResChild.Header = loSelect[i].CEXCHANGE + "-" + loSelect[i].CBOOKTYPE + "-" + loSelect[i].NSETTLEMENTNO;
                                        tbiAutoResChild.Width = 205;
                                        view.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.dgView_CellValueChanged);
                                        view.RowDoubleClick += dgvwAutoResponse_RowDoubleClick;
                                        view.PreviewKeyPressed += dgvwAutoResponse_PreviewKeyPressed;
                                        view.ShowingEditor += new DevExpress.Xpf.Grid.ShowingEditorEventHandler(this.dgView_ShowingEditor);
                                        dgAutoResChild.Name = "dgAuotResp" + loSelect[i].CEXCHANGE + "_" + loSelect[i].CBOOKTYPECODE;
                                        view.ShowGroupPanel = false;
                                        dgAutoResChild.View = view;
                                        dgAutoResChild.View.NavigationStyle = GridViewNavigationStyle.Cell;

                                        GridColumnGenerator(dgAutoResChild, loSelect[i].CBOOKTYPECODE, loSelect[i].COPERATION);
                                        dgAutoResChild.ItemsSource = objMain;
                                        // Each tab is shifted further left by its position: the
                                        // first by 10, the third by 30.
                                        tbiAutoResChild.Margin = new System.Windows.Thickness(-((i + 1) * 10), 0, 0, 0);
                                        tbiAutoResChild.Content = dgAutoResChild;
                                        tbiAutoResChild.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                                        tbAutoUploadResponse.Items.Add(tbiAutoResChild);
                                        // Added right after the tab, so ExchBokSet[k] stays the
                                        // settlement row of tab k.
                                        ExchBokSet.Add(loSelect[i]);
                                        ModSettleExchMast _ModSettleExchMast = _AutoTranUpload.Where(x => x.CEXCHANGE == loSelect[i].CEXCHANGE && x.CBOOKTYPE == loSelect[i].CBOOKTYPE).FirstOrDefault();
                                        if (_ModSettleExchMast != null)
                                        {
                                            // Counts are taken from trade statuses: 7 "Success"
                                            // and 3 "Failure" give 10 in total; rows with any
                                            // other status count in neither.
                                            _ModSettleExchMast.NSUCCESSRECRODS = objMain.Where(x => x.CTRADESTATUS == "Success").Count();
                                            _ModSettleExchMast.NFAILEDRECORDS = objMain.Where(x => x.CTRADESTATUS == "Failure").Count();
                                            _ModSettleExchMast.NTOTALRECORDS = _ModSettleExchMast.NSUCCESSRECRODS + _ModSettleExchMast.NFAILEDRECORDS;
                                        }
                                        if (IsAuotResGridFocus)
                                        {
                                            GridItemName = dgAutoResChild.Name;
                                            IsAuotResGridFocus = false;
                                        }
                                        // In preload mode Save is enabled whatever the rights flag
                                        // says.
                                        if (ZoomOpt == "NSEAUCFILE" || ZoomOpt == "SHORTTRADEFILE" || ZoomOpt == "ClOSEOUTFILE" || ZoomOpt == "BSEODDLOTClOSEOUT" || ZoomOpt == "NSESQUAREOFFFILE")
                                            Crud.EnableButton( ButtonType.Save, true);
                                    }
                                    else
                                    {
                                        // An empty list for a selected row resets the record
                                        // labels to 0 and names the exchange and book that had no
                                        // data.
                                        tbiBseUpload.Visibility = Visibility.Visible;
                                        txtFailedRecord.Content = 0;
                                        txtSuccessRecord.Content = 0;
                                        txtTotalRecord.Content = 0;
                                        MessageHelper.Show(loSelect[i].CEXCHANGE + "-" + loSelect[i].CBOOKTYPE + " Details does not exist for upload");
                                    }
                                }
                            }
                            else
                            {
                                if (i == tbiType)
                                {
                                    grdClTrnUplod.ItemsSource = null;
                                    var tmpRes = DeCompressor.Execute<List<ModSettleExchMast>>(Result[i].ListItem, "");
                                    foreach (ModSettleExchMast lst in tmpRes)
                                    {
                                        foreach (ModSettleExchMast setMast in _AutoTranUpload)
                                        {
                                            // A response message is copied to every settlement row
                                            // with the same book type code, new file name and
                                            // operation, so linked rows sharing one file get the
                                            // same message.
                                            if (setMast.CBOOKTYPECODE == lst.CBOOKTYPECODE & setMast.CNEWFILENAME == lst.CNEWFILENAME & setMast.COPERATION == lst.COPERATION)
                                            {
                                                setMast.CRESPONSEMSG = lst.CRESPONSEMSG;
                                            }
                                        }
                                    }
                                    grdClTrnUplod.ItemsSource = _AutoTranUpload;
                                    UpdateTotal();
                                    myFlipper.StopTimer();
                                }
                            }
                        }
                        // After a successful import the first tab is selected when none is, and
                        // the execution group is collapsed to make room for the results.
                        if (e.UserState.ToString() == "Auto Trade Upload" || e.UserState.ToString() == "Omnesys Trade File")
                        {
                            if (Succeess)
                            {
                                if (tbAutoUploadResponse != null && tbAutoUploadResponse.Items.Count > 0 && tbAutoUploadResponse.SelectedItem == null)
                                    tbAutoUploadResponse.SelectedIndex = 0;
                                string tabItemName = string.Empty;
                                if (tbAutoUploadResponse != null && tbAutoUploadResponse.SelectedItem != null)
                                    tabItemName = (tbAutoUploadResponse.SelectedItem as TabItem).Name;

                                tabItemName = tabItemName.Replace("tbiAutoRes", "dgAuotResp");

                                var dgObj = LayoutHelper.FindElementByName(LayGrp, tabItemName) as GridControl;
                                lytGrpExecutionDetails.IsCollapsed = true;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        #endregion

        /// <summary>
        /// Copies the current summary texts of the three count columns into the record-info labels;
        /// the values are those the grid has already computed.
        /// </summary>
        private void UpdateTotal()
        {
                txtTotalRecord.Content = colTotalRecord.TotalSummaryText;
                txtSuccessRecord.Content = colSuccessRecord.TotalSummaryText;
                txtFailedRecord.Content = colFailedRecord.TotalSummaryText;
        }

        /// <summary>
        /// Only rows whose trade status is "Failure" can be edited. In the auto-trade title a row
        /// with a client code opens the modal find-replace window, filled with its code and the
        /// visible tab's settlement row; gcFindReplace_ConfirmChecked applies the result.
        /// </summary>
        private void ShowFindReplaceWindow()
        {
            if (_AutoTranSelectedRow != null)
            {
                if (_AutoTranSelectedRow.CTRADESTATUS != "Failure")
                {
                    MyMessageHelperEx.ShowError(this, "Only import failure client is allowed to Edit.");
                }
                else if (tcMnuOptionName == "Auto Trade Upload" && _AutoTranSelectedRow != null && !string.IsNullOrWhiteSpace(_AutoTranSelectedRow.CCLIENTCODE))
                {
                    int curTabIndx = tbAutoUploadResponse.SelectedIndex;

                    ModSettleExchMast objSet = new ModSettleExchMast();
                    if (ExchBokSet != null)
                        objSet = ExchBokSet[curTabIndx];

                    gcFindReplace = new FindReplace(tcMnuOptionName, _AutoTranSelectedRow.CSCRIPCODE, _AutoTranSelectedRow.CBUYSELL, dtTransactionDate.DateTime, _AutoTranSelectedRow.NMARKETRATE, _AutoTranSelectedRow.NQUANTITY, objSet);

                    gcFindReplace.txtFindCode.Text = _AutoTranSelectedRow.CCLIENTCODE;
                    gcFindReplace.ConfirmChecked += new EventHandler(gcFindReplace_ConfirmChecked);
                    gcFindReplace.ShowDialog();
                }
            }
        }
        #endregion

    }
    #endregion

}

#endregion Using
