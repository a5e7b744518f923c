/*
 * Drives the Early Pay In instruction screen. The constructor starts three asynchronous service
 * calls: a role check, a depository lookup and the initial form setup. Refresh (GetData, then
 * CallFunc) sends the chosen settlements, depository and serial range to the report service and
 * binds the returned rows to grEarlyPayin. Ok (CheckActualDelivery) sends those rows back to build
 * an instruction file. The file is then printed, saved, previewed in DOS form or shown as reports.
 * Export compresses the same rows, uploads them and asks the data service for an instruction zip,
 * which can be encrypted and saved. Most steps share state through fields that must be filled in
 * this order: depository, settlements, Refresh, then Ok or Export.
 */
#region Namespace
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using Model;
using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using System.Linq;
using System.Reflection;
using FenraTo.Common;
using DevExpress.Xpf.Printing;
using System.IO;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.XtraReports;
using DevExpress.Xpf.Controls;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Printing.EditingFields;
using DevExpress.Xpf.Printing;
using System.Linq.Expressions;
using System.Runtime.Serialization.Json;
using System.Globalization;
using FenraTo.Web.Reports;
#endregion

namespace FenraTo.QuanevoData.DpPool_Details.Delivery_Out_Instruction
{
    #region Class
    /// <summary>
    /// EarlyPayIn - for Early Pay In Instruction
    /// </summary>
    public partial class EarlyPayIn : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// objMySrv and objQuanevo are replaced by a fresh client on each request. Later code, such
        /// as the DownloadFile calls and Dispose, acts on whichever client was created most
        /// recently.
        /// </summary>
        MyServiceClient objMySrv = null; QuanevoDataServiceClient objQuanevo = null;
        #region init
        /// <summary>
        /// Wires the Crud buttons and fills the static pick lists before any server data arrives.
        /// The depository and role results land later in their Completed handlers, so fields such
        /// as Depository and Address stay empty until then.
        /// </summary>
        public EarlyPayIn()
        {
            InitializeComponent();
            // The Crud control's callbacks are assigned to this same Crud instance in CrudCall, so
            // it must be stored first.
            _CurrActionControl = Crud;
            CrudCall();
            ShortCutBind();
            // Runs asynchronously. When it completes, leDpDetails is filled and its first entry
            // selected.
            GetDepositorySelection();
            FillSelectionCriteria();
            GridColumnGenerator();
            // Round-tripping through a dd/MM/yyyy string with the en-GB culture leaves each editor
            // holding today's date at midnight, whatever the machine's regional format.
            dtTransDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtExcecutionDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtPrevExcecutionDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Export stays off until a Refresh returns rows, because ExportClick compresses
            // lstmainEarlypayin.
            Crud.EnableButton(ButtonType.Export, false);
            // The check runs last and asynchronously, so the form is briefly usable before a
            // failed check disables it.
            CheckRole();
        }
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Asks the addon service whether the current user holds the "EARLYPAYININSTR" right; the
        /// answer arrives in _AddonProxy_GetRolesDetailsCompleted.
        /// </summary>
        void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("EARLYPAYININSTR", "", "");
        }

        /// <summary>
        /// Handles the role answer. The first element of e.Result is read as a boolean; false
        /// disables the whole control, which greys out every child editor and button.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler detaches itself so that a later reuse of the same proxy cannot run this
            // check twice.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (!Convert.ToBoolean(e.Result[0]))
            {
                MessageHelper.Show("You do not have rights to access this option");
                this.IsEnabled = false;
                return;
            }
        }
        #endregion
        #region Variables
        /// <summary>
        /// Set to 1 when Actual Deliveries is ticked and 0 when it is not. It is sent to the report
        /// service and decides how the Window Preview branch builds its report.
        /// </summary>
        private int tnActualDeliveries = 1;
        /// <summary>
        /// These four flags hold 0 or 1. ExportClick sets them from the text of
        /// cboSelectionCriteria just before the upload, and objUploader_FileUploadCompleted passes
        /// them to ExportEarlyPayinAsync.
        /// </summary>
        private int tnSpeedeformat = 0;
        private int tnDirectexport = 0;
        private int tnNsdledpm = 0;
        private int tnTransnet = 0;
        /// <summary>
        /// Depository code of the selected depository, set in leDpDetails_SelectedIndexChanged and
        /// sent with both the fetch and the export requests.
        /// </summary>
        private string Depository = string.Empty;
        /// <summary>
        /// OPERATION of the last selected settlement row, as found by the loop in CallFunc.
        /// </summary>
        private string Operation = string.Empty;
        /// <summary>
        /// Depository address parts joined with '#' (address lines, city, state, pin code). It is
        /// passed unchanged to the DOS-file request and to the details report.
        /// </summary>
        private string Address = string.Empty;
        private int tnLastserialno = 0;
        /// <summary>
        /// Zip name returned by the last successful Refresh. The DOS-file request and the Window
        /// Preview download both use it.
        /// </summary>
        private string lcFileName = string.Empty;
        /// <summary>
        /// Zip bytes returned with the last Refresh rows. They are kept here alongside lcFileName.
        /// </summary>
        private byte[] _Zipstream = null;
        /// <summary>
        /// Name of the compressed rows uploaded by ExportClick. The same name is handed to
        /// ExportEarlyPayinAsync so the server can find the upload.
        /// </summary>
        private string tcXmlfile = string.Empty;
        /// <summary>
        /// Settlement rows bound to cboExchangeBooktype. Their NSelect flags record which
        /// settlements the user has ticked.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null;
        private string tcCashSettlementFilter = string.Empty;
        private string tcExchange = string.Empty;
        private string tcExcashsettlementfilter = string.Empty;
        private string tcDematsettlementfilter = string.Empty;
        /// <summary>
        /// Rows returned by Refresh and bound to the grid. Null until the first successful Refresh,
        /// which CheckActualDelivery tests for.
        /// </summary>
        List<EarlyPayinSC> lstmainEarlypayin = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        List<string> lstSelection = new List<string>();
        List<Model.tblld> Ecode = new List<Model.tblld>();
        List<DepositoryDetails> _listDpName = null;
        private string NotFilename = string.Empty;
        /// <summary>
        /// Ticked settlements, rebuilt whenever the settlement list loads or its popup closes.
        /// </summary>
        List<getSettlementMaster> _listselected = new List<getSettlementMaster>();
        Uploader objUploader;
        Uploader fileuploader;
        DocumentPreview docDetails;
        DocumentPreview docDetails1;
        List<Model.clsZipFile> result = null;
        private List<ListContainer> mContainer = new List<ListContainer>();
        private List<getSettlementMaster> _ListFilled = new List<getSettlementMaster>();
        SearchBox grdColumnGenerate = new SearchBox();
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        SaveFileDialog objSFD = new SaveFileDialog();
        private string _exchange = string.Empty;
        private string _booktype = string.Empty;
        private string tcTempSettlement = string.Empty;
        private string _filename = string.Empty;
        private string lctxtfile = string.Empty;
        /// <summary>
        /// Summary of the ticked settlements in the form "exchange,group,VALLAN; ..." with the
        /// final "; " removed.
        /// </summary>
        private string _SelectedString = string.Empty;
        private string lestring = string.Empty;
        private string tcDelPositionFile = string.Empty;
        #endregion Variables
        #region Functions
        /// <summary>
        /// Sends the current rows to the report service to build the instruction file; the reply is
        /// handled in objMySrv_getEarlypayinDosFileCompleted. Refresh must have run first.
        /// </summary>
        private void CheckActualDelivery()
        {
            if (lstmainEarlypayin == null)
            {
                MessageHelper.Show("Click Refresh First");
                return;
            }

            // Becomes 1 when the selection text contains "Extra Blank Line", otherwise 0. The same
            // test feeds the BlankLine report parameters later.
            int lcIncBlankLine = ((cboSelectionCriteria.Text.Contains("Extra Blank Line")) ? 1 : 0);
            // Without Actual Deliveries the grid rows may have been edited, so they are re-read
            // from the grid and rows with zero actual quantity are dropped. With actual quantities
            // 10, 0 and 5, two rows are sent. ToList gives a new list, so the grid keeps showing
            // all three rows.
            if (chkActDeliveries.IsChecked == false)
            {
                lstmainEarlypayin = grEarlyPayin.ItemsSource as List<EarlyPayinSC>;
                if (lstmainEarlypayin != null)
                    lstmainEarlypayin = lstmainEarlypayin.Where(p => p.NACTUALQTY != 0).ToList();
                if (lstmainEarlypayin == null || lstmainEarlypayin.Count == 0)
                {
                    MessageHelper.Show("Actual quantity is not available");
                    return;
                }
            }

            // Reached with an empty list only when Actual Deliveries is ticked and Refresh
            // returned nothing. Indexing the first row below needs at least one row.
            if (lstmainEarlypayin.Count == 0)
            {
                MessageHelper.Show("Details does not exist");
                return;
            }

            // The file name typed by the user travels to the server inside the first row, as
            // CFILENAME.
            lstmainEarlypayin[0].CFILENAME = ctxtFileName.Text;

            IsLoading = true;
            objMySrv = ServiceFactory.CreateMyReportsClient();
            objMySrv.getEarlypayinDosFileCompleted += new EventHandler<getEarlypayinDosFileCompletedEventArgs>(objMySrv_getEarlypayinDosFileCompleted);
            // Market type, VALLAN and serial are taken from the first row only. The copies count
            // is parsed from spnNosCopy, so it must hold a whole number.
            objMySrv.getEarlypayinDosFileAsync(ctxtDPName.Text, cboSlctOtput.Text, Address, leDpDetails.Text, lstmainEarlypayin[0].CMARKETTYPE, lstmainEarlypayin[0].VALLAN, dtExcecutionDate.DateTime, lstmainEarlypayin[0].SERIAL, Convert.ToInt32(spnNosCopy.Text), lcIncBlankLine, lcFileName, lstmainEarlypayin, tnActualDeliveries);

        }

        /// <summary>
        /// Maps the Crud toolbar buttons to this screen. Ok and Refresh return their own bool; Info
        /// and Export are wrapped so they always report true.
        /// </summary>
        private void CrudCall()
        {
            Crud.OkFunc = OkClick;
            Crud.RefreshFunc = RefreshClick;
            Crud.InfoFunc = () => { InfoClick(); return true; };
            Crud.ExportFunc = () => { ExportClick(); return true; };
        }

        /// <summary>
        /// Starts the fetch, which completes asynchronously. Returning true only means the request
        /// was issued.
        /// </summary>
        private bool RefreshClick()
        {
            GetData();
            return true;
        }
        #region Shortcut
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid. The list is released once FillGrid has been given it.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "EARLYPAYININSTR" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + X", STr3 = "Export Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            // Dispose still checks this field for null, so clearing it here does no harm.
            lstShortcutInfo = null;
        }

        #endregion
        /// <summary>
        /// Reads the four export options from cboSelectionCriteria, compresses the grid rows and
        /// uploads them. When the upload completes, objUploader_FileUploadCompleted starts the
        /// server export.
        /// </summary>
        private void ExportClick()
        {
            // Each test looks for an option caption inside the combo's text. The flag is 1 if the
            // caption appears, otherwise 0.
            tnSpeedeformat = ((cboSelectionCriteria.Text.Contains("Export File for Speed-E Auto")) ? 1 : 0);
            tnDirectexport = ((cboSelectionCriteria.Text.Contains("Export Demat Data Directly to Depositories")) ? 1 : 0);
            tnNsdledpm = ((cboSelectionCriteria.Text.Contains("NSDL E-DPM Version Enabled")) ? 1 : 0);
            tnTransnet = ((cboSelectionCriteria.Text.Contains("Export File for Stock Holding Transnet")) ? 1 : 0);
            // lstmainEarlypayin here is the list from the last Refresh or Ok, including any
            // filtering that CheckActualDelivery applied.
            byte[] tcByte = DeCompressor.ExecuteCompressInByte<List<EarlyPayinSC>>(lstmainEarlypayin);
            // The upload name starts with "EarlyPayin_" and ends with ".zip"; the middle part
            // comes from bllBase.getFileName.
            tcXmlfile = "EarlyPayin_" + bllBase.getFileName() + ".zip";
            objUploader = new Uploader(tcXmlfile, tcByte);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            // The upload runs in the background; any error is reported through
            // objUploader_UploadError.
            objUploader.StartUpload();
        }

        /// <summary>
        /// Validates the inputs before CallFunc issues the fetch. The loading state is switched on
        /// first and switched off again on each early return.
        /// </summary>
        private void GetData()
        {
            IsLoading = true;

            // A blank or whitespace-only file name stops the refresh, even when the output mode
            // has disabled that text box.
            if (string.IsNullOrWhiteSpace(ctxtFileName.Text))
            {
                MessageHelper.Show("Text File Name cannot be null");
                IsLoading = false;
                return;
            }

            // The range is compared only when both ends are filled. From 20 and To 5 gives the
            // message; a blank end skips the check, and CallFunc then sends 0 for it.
            // Convert.ToInt64 throws on text that is not numeric.
            if (!string.IsNullOrEmpty(ctxtSerialNoFrom.Text) && !string.IsNullOrEmpty(ctxtSerialNoTo.Text))
            {
                if (Convert.ToInt64(ctxtSerialNoFrom.Text) > Convert.ToInt64(ctxtSerialNoTo.Text))
                {
                    MessageHelper.Show("Start Serial Number cannot be greater than To Serial Number.");
                    IsLoading = false;
                    return;
                }
                else
                    CallFunc();
            }
            else
                CallFunc();
        }

        /// <summary>
        /// Ok always returns true; failures are reported only as messages inside
        /// CheckActualDelivery.
        /// </summary>
        private bool OkClick()
        {
            CheckActualDelivery();

            return true;
        }

        #region Generate Grid ColumnName

        /// <summary>
        /// Builds the grid's columns from parallel '|'-separated lists. Position n in each list
        /// describes the same column, so all six lists must keep the same number of entries, seven
        /// here.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcFieldName = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                grEarlyPayin.ShowLoadingPanel = true;
                grdColumnGenerate = new SearchBox();
                // Data type C marks text columns and N numeric ones. The Exchange column is loaded
                // but hidden because its visibility flag is N.
                lcFieldHeader = "Scrip Code|Scrip Name|Gross Qty|To Deliver|Actual|Split Qty|Exchange";
                lnColumnWidth = "80|200|80|80|80|80|80";
                lcDataType = "C|C|N|N|N|N|C";
                lcFieldName = "CSCRIPCODE|SHORTSCRIP|NCLINETQTY|GIVQTY|NACTUALQTY|NSPLITQTY|CEXCHCODE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|N";
                lcColumnSummary = "N|N|N|N|N|N|N";
                // The remaining arguments are left empty or false.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grEarlyPayin, "", false, "", "");
                grEarlyPayin.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                grEarlyPayin.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        // Depository Details Selection
        private void GetDepositorySelection()
        {
            // The loading state set here is cleared in objMySrv_GetEarlyDpDetailsCompleted.
            IsLoading = true;
            objMySrv = ServiceFactory.CreateMyReportsClient();
            objMySrv.GetEarlyDpDetailsCompleted += new EventHandler<GetEarlyDpDetailsCompletedEventArgs>(objMySrv_GetEarlyDpDetailsCompleted);
            objMySrv.GetEarlyDpDetailsAsync();
        }

        // Final Selection Criteria
        private void FillSelectionCriteria()
        {
            // The captions listed here are the same strings that later code searches for in
            // cboSelectionCriteria.Text, so renaming one means changing every Contains test that
            // uses it.
            lstSelection = new List<string>();
            string[] strSelection = { "Export Demat Data Directly to Depositories", "NSDL E-DPM Version Enabled", "Export File for Stock Holding Transnet", "Export File for Speed-E Auto", "Extra Blank Line", "Principal To Earlypayin", "Prefix Format", "Physical Transfer", "EASI Format", "Use Daily Scrip Master", "Encrypt File" };
            lstSelection.AddMany(strSelection);
            cboSelectionCriteria.ItemsSource = lstSelection;
            // Index 1 preselects "NSDL E-DPM Version Enabled".
            cboSelectionCriteria.SelectedIndex = 1;

            // Output List
            Ecode = new List<Model.tblld>();
            Ecode.Add(new Model.tblld { Str1 = "Printer" });
            Ecode.Add(new Model.tblld { Str1 = "File" });
            Ecode.Add(new Model.tblld { Str1 = "Dos Preview" });
            Ecode.Add(new Model.tblld { Str1 = "Window Preview" });
            cboSlctOtput.ValueMember = "Str1";
            cboSlctOtput.DisplayMember = "Str1";
            // Index 1 is "File", the only output mode that keeps the file name and copies
            // editable. The index is set before ItemsSource here.
            cboSlctOtput.SelectedIndex = 1;
            cboSlctOtput.ItemsSource = Ecode;
            // Focus is deferred through the dispatcher so it is applied after the current UI work
            // finishes.
            this.Dispatcher.BeginInvoke(() => { cboSlctOtput.Focus(); });
        }

        // Final Settlement Selection
        public string GetDetails()
        {
            // Returns the settlement filter text built by Helper.ExchBookSettle from
            // cboExchangeBooktype. The exchange, book type and count it also returns are kept in
            // fields or discarded.
            _exchange = string.Empty;
            _booktype = string.Empty;
            int lcSetValues = 0;
            tcTempSettlement = string.Empty;
            tcTempSettlement = Helper.ExchBookSettle(cboExchangeBooktype, out _exchange, out _booktype, out lcSetValues, "");

            return tcTempSettlement;
        }

        /// <summary>
        /// Collects the ticked settlements and the options, then calls GetEarlypayInAsync; the rows
        /// arrive in objMySrv_GetEarlypayInCompleted.
        /// </summary>
        private void CallFunc()
        {
            // The loading state is cleared here and set again just before the request. If the
            // settlement combo has no items, no request is sent and the form stays idle.
            IsLoading = false;
            tcCashSettlementFilter = GetDetails();
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            // A settlement list must already have been loaded by
            // objQuanevo_getSettlementDetailsCompleted, which runs when the trade date loses
            // focus.
            if (cboExchangeBooktype.ItemsSource != null)
            {
                _listSettlementEntity = cboExchangeBooktype.ItemsSource as List<getSettlementMaster>;
                // Only ticked settlements count. Exchange codes are joined with a trailing comma,
                // so ticking two rows with codes A and B gives "A,B,". Operation keeps the last
                // row's value.
                _listSettlementEntity = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                tcExchange = string.Empty;
                if (_listSettlementEntity.Count > 0)
                {
                    foreach (getSettlementMaster item in _listSettlementEntity)
                    {
                        Operation = item.OPERATION;
                        tcExchange = tcExchange + item.EXCHCODE + ",";
                    }
                }

                // Client merging follows the Actual Deliveries tick, and tnActualDeliveries is
                // refreshed here too, so the value sent matches the checkbox at the moment of
                // fetching.
                int lcclientmerge = 1;

                if (chkActDeliveries.IsChecked == false)
                {
                    tnActualDeliveries = 0;
                    lcclientmerge = 0;
                }
                else
                {
                    tnActualDeliveries = 1;
                    lcclientmerge = 1;
                }
                IsLoading = true;
                // The same filter text is reused for other tables by rewriting every "Sauda."
                // prefix to "Exsauda." or "Demat.".
                tcExcashsettlementfilter = tcCashSettlementFilter.Replace("Sauda.", "Exsauda.");
                tcDematsettlementfilter = tcCashSettlementFilter.Replace("Sauda.", "Demat.");
                // True when "Principal To Earlypayin" appears in the selection text.
                bool PrincipalToEarlyPayin = cboSelectionCriteria.Text.Contains("Principal To Earlypayin");
                DateTime dttransdate = dtTransDate.DateTime;

                objMySrv = ServiceFactory.CreateMyReportsClient();
                objMySrv.GetEarlypayInCompleted += new EventHandler<GetEarlypayInCompletedEventArgs>(objMySrv_GetEarlypayInCompleted);
                // Check boxes are sent as 1 or 0. Blank serial bounds are sent as 0, and filled
                // ones must be whole numbers.
                objMySrv.GetEarlypayInAsync(tnLastserialno, leDpDetails.Text, Depository, lcclientmerge, tcExchange, dtExcecutionDate.DateTime, Convert.ToInt32(chkEntireSerial.IsChecked),
                    string.IsNullOrWhiteSpace(ctxtSerialNoFrom.Text)?0:Convert.ToInt32(ctxtSerialNoFrom.Text), string.IsNullOrWhiteSpace(ctxtSerialNoTo.Text)?0:Convert.ToInt32(ctxtSerialNoTo.Text), tcCashSettlementFilter, 
                    tcExcashsettlementfilter, Operation, Convert.ToInt32(chkReinitializeSlip.IsChecked), Convert.ToInt32(chkClubCommonISIN.IsChecked), "", tcDematsettlementfilter,PrincipalToEarlyPayin,dttransdate);
            }
        }

        /// <summary>
        /// Reloads the settlement list for the trade date. The handler is attached on each call and
        /// detaches itself when the reply arrives.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                // Besides the trade date, all arguments are fixed.
                objQuanevo.getSettlementDetailsAsync(0, 9, "", "", 0, dtTransDate.DateTime, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// Receives the Refresh rows. On success it binds them, opens the quantity columns for
        /// editing when Actual Deliveries is off, and stores the zip name and bytes for later
        /// steps.
        /// </summary>
        private void objMySrv_GetEarlypayInCompleted(object sender, GetEarlypayInCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                lstmainEarlypayin = new List<EarlyPayinSC>();
                // Both the transport error and the decompression must succeed. Any exception is
                // only logged by the catch below.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<EarlyPayinSC>>(e.Result, e.Error, out lstmainEarlypayin))
                {
                    if (lstmainEarlypayin.Count > 0)
                    {
                        // The items source is cleared first so the grid rebinds even if the new
                        // list object equals the old reference.
                        grEarlyPayin.ItemsSource = null;
                        grEarlyPayin.ItemsSource = lstmainEarlypayin;
                        // Split and actual quantities can be edited only in notional mode, where
                        // CheckActualDelivery re-reads the grid rows before building the file.
                        if (chkActDeliveries.IsChecked == false)
                        {
                            grEarlyPayin.Columns["NSPLITQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grEarlyPayin.Columns["NACTUALQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        // The stored name and bytes feed CheckActualDelivery, the Window Preview
                        // download and the enabling of Export.
                        _Zipstream = e.Result.ZipStream;
                        lcFileName = e.Result.ZipName;
                        Crud.EnableButton(ButtonType.Export, true);
                    }
                    else
                    {
                        MessageHelper.Show("Details does not exist");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        // Actual Delivery File
        void objMySrv_getEarlypayinDosFileCompleted(object sender, getEarlypayinDosFileCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Handles the built instruction file according to the output mode chosen in
                    // cboSlctOtput.
                    _filename = e.Result.ZipName;
                    if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
                    {
                        if (DeCompressor.ErrorHandle(e.Error))
                        {
                            // Maps the mode to a PrintFactory export type: File gives 2, Printer
                            // gives 1, and Dos Preview gives 4. The .zip name is changed to .txt
                            // for the output file.
                            int exptype = cboSlctOtput.Text.Equals("File") ? 2 : (cboSlctOtput.Text.Equals("Printer") ? 1 : 4);
                            PrintFactory.PrintData(e.Result.ZipName.Replace(".zip", ".txt"), e.Result.ZipStream, exptype, null, true);
                        }
                    }
                    else if (cboSlctOtput.Text.Equals("Window Preview"))
                    {
                        // Notional mode (Actual Deliveries off) goes through an extra upload. The
                        // rows are serialised, uploaded, converted by the data service, and the
                        // report is finally built in objQuanevo_GetNotionalfileCompleted.
                        if (tnActualDeliveries == 0)
                        {
                            // The rows shown in the report come from the server's notional list
                            // rather than the grid.
                            if (chkActDeliveries.IsChecked == false)
                                lstmainEarlypayin = e.lstNotional;

                            // A new GUID in the name keeps each uploaded notional file distinct.
                            lctxtfile = "Notional_" + Guid.NewGuid().ToString() + ".txt";
                            byte[] tmpBuffer = ServerSerialization.Client.Serialize(lstmainEarlypayin);
                            fileuploader = new Uploader(lctxtfile, tmpBuffer);
                            fileuploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(fileuploader_UploadError);
                            fileuploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(fileuploader_FileUploadCompleted);
                            fileuploader.StartUpload();

                        }
                        else
                        {
                            // Actual-delivery mode downloads the Refresh zip through objMySrv,
                            // unpacks it into the download folder and opens two reports over it.
                            if (!string.IsNullOrWhiteSpace(lcFileName))
                            {
                                Model.clsZipFile _result = objMySrv.DownloadFile(lcFileName);
                                if (_result != null)
                                {
                                    DeCompressor.UnZipFile(_result, ".txt", false);

                                    // UnZipFile leaves the file under the .zip form of the
                                    // returned name; it is renamed to lcFileName so the report can
                                    // find it. A copy left by an earlier preview is replaced.
                                    if (System.IO.File.Exists(bllBase.getDownloadPath() + lcFileName))
                                        System.IO.File.Delete(bllBase.getDownloadPath() + lcFileName);
                                    System.IO.File.Move(bllBase.getDownloadPath() + _result.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcFileName);
                                }
                            }

                            // Both result tabs are hidden and Export is disabled while the reports
                            // are shown.
                            TabDetails.Visibility = Visibility.Collapsed;
                            TabActLetter.Visibility = Visibility.Collapsed;
                            Crud.EnableButton(ButtonType.Export, false);
                            // Report parameters come from the form fields and the current company.
                            // ListFileName points the report at the file that was just renamed
                            // into the download folder.
                            EarlyPayInRPT _xRetainability = new EarlyPayInRPT();
                            _xRetainability.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                            _xRetainability.Parameters["ExecutionDate"].Value = dtExcecutionDate.DateTime.ToString("dd/MM/yyyy");
                            _xRetainability.Parameters["CDPCODE"].Value = leDpDetails.Text;
                            _xRetainability.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                            _xRetainability.Parameters["lcFirmName"].Value = CurrentCompany.Telnofen;
                            _xRetainability.Parameters["Address"].Value = Address;
                            _xRetainability.Parameters["ListFileName"].Value = lcFileName;
                            // Only the first row's serial number is used.
                            _xRetainability.Parameters["SerialNo"].Value = lstmainEarlypayin[0].SERIAL;
                            _xRetainability.Parameters["BlankLine"].Value = Convert.ToBoolean((cboSelectionCriteria.Text.Contains("Extra Blank Line")) ? 1 : 0);
                            // When Club Common ISIN is ticked, the report is told 0 even in
                            // actual-delivery mode.
                            _xRetainability.Parameters["tnActualDel"].Value = chkClubCommonISIN.IsChecked==true?0:tnActualDeliveries;
                            ReportModel rptModel = new ReportModel(_xRetainability, this, "Report Details", true);
                            
                            // Second report: a covering annexure that uses the company's own
                            // address instead of the depository's.
                            EarlyPayInLetterRPT _Rpeport = new EarlyPayInLetterRPT();
                            // The second address line is split on commas; without a comma the
                            // second part is left blank.
                            string[] address=CurrentCompany.address2.Split(',');
                            _Rpeport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                            _Rpeport.Parameters["lcFirmName"].Value = CurrentCompany.Telnofen;
                            _Rpeport.Parameters["Address"].Value = CurrentCompany.address1;
                            _Rpeport.Parameters["Address1"].Value = address[0];
                            _Rpeport.Parameters["Address2"].Value = address.Length > 1 ? address[1] : string.Empty;
                            _Rpeport.Parameters["ListFileName"].Value = lcFileName;
                            _Rpeport.Parameters["BlankLine"].Value = Convert.ToBoolean((cboSelectionCriteria.Text.Contains("Extra Blank Line")) ? 1 : 0);
                            ReportModel rptModelTwo = new ReportModel(_Rpeport, this, "Annexure", true);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        // Depository from CDS
        private void objMySrv_GetEarlyDpDetailsCompleted(object sender, GetEarlyDpDetailsCompletedEventArgs e)
        {
            // Binds the depositories by CDPCODE and selects the first. Selecting an entry is what
            // fills ctxtDPName, Depository and Address through leDpDetails_SelectedIndexChanged,
            // once that event fires.
            IsLoading = false;
            try
            {
                _listDpName = new List<DepositoryDetails>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<DepositoryDetails>>(e.Result, e.Error, out _listDpName))
                {
                    if (_listDpName.Count > 0)
                    {
                        leDpDetails.DisplayMember = "CDPCODE";
                        leDpDetails.ValueMember = "CDPCODE";
                        leDpDetails.ItemsSource = _listDpName;
                        // If the list is empty, nothing is selected and Depository and Address
                        // stay empty.
                        leDpDetails.SelectedIndex = 0;
                    }
                }
                // Focus moves to the output combo whether or not any depositories were found.
                this.Dispatcher.BeginInvoke(() => { cboSlctOtput.Focus(); });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the settlements for the trade date, ticks a default set and shows them in
        /// cboExchangeBooktype.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // The handler detaches itself, matching the attach in CallSettlementDetails, so each
            // call gets exactly one reply.
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            _listSettlementEntity = new List<getSettlementMaster>();
            try
            {
                // A transport error is shown and nothing else changes. In this case the combo
                // keeps any list it already had.
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message, "Message Box", dtTransDate);
                    return;
                }

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity, true))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        // Rows with segment C are kept, and so are rows with segment D whose
                        // operation is MS; all others are dropped.
                        _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("C") || (p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS"))).ToList();
                        // Rows whose group code is one of the nine listed codes start out ticked.
                        for (int i = 0; i < _listSettlementEntity.Count; i++)
                        {
                            if (_listSettlementEntity[i].GROUPCODE == "NN" || _listSettlementEntity[i].GROUPCODE == "RM" || _listSettlementEntity[i].GROUPCODE == "NW" || _listSettlementEntity[i].GROUPCODE == "NM" || _listSettlementEntity[i].GROUPCODE == "C" || _listSettlementEntity[i].GROUPCODE == "TN" || _listSettlementEntity[i].GROUPCODE == "TW" || _listSettlementEntity[i].GROUPCODE == "TM" || _listSettlementEntity[i].GROUPCODE == "O")
                                _listSettlementEntity[i].NSelect = true;
                        }

                        cboExchangeBooktype.ItemsSource = _listSettlementEntity;

                        // Builds "exchange,group,VALLAN; " for each ticked row. The combo text is
                        // set before the final "; " is trimmed, so only _SelectedString loses it.
                        // Two ticked rows give "A,G1,V1; B,G2,V2" after trimming.
                        _SelectedString = string.Empty;
                        _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

                        for (int i = 0; i < _listselected.Count; i++)
                            _SelectedString += string.Format("{0},{1},{2}; ", _listselected[i].EXCHCODE, _listselected[i].GROUPNAME, _listselected[i].VALLAN);

                        cboExchangeBooktype.Text = _SelectedString;
                        if (_SelectedString.Length > 0)
                            _SelectedString = _SelectedString.Substring(0, _SelectedString.Length - 2);
                        this.Dispatcher.BeginInvoke(() => { cboExchangeBooktype.Focus(); });
                    }

                }
                else
                {
                    // When decompression fails, the list is cleared and focus returns to the date
                    // so the user can try another date.
                    cboExchangeBooktype.ItemsSource = null;
                    this.Dispatcher.BeginInvoke(() => { dtTransDate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Receives the export zip list. Unless the first entry's name contains "No Data Found", it
        /// optionally encrypts the files and then offers to save the zip.
        /// </summary>
        private void objQuanevo_ExportEarlyPayinCompleted(object sender, ExportEarlyPayinCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.ExportEarlyPayinCompleted -= new EventHandler<ExportEarlyPayinCompletedEventArgs>(objQuanevo_ExportEarlyPayinCompleted);
            // The previous result is cleared before the new one is checked, so an empty or failed
            // reply leaves result null.
            result = null;
            mContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && e.Result.Count > 0)
            {

                result = e.Result;
                // Only the first returned zip is written, encrypted or saved.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    // Encryption runs only when Encrypt.exe exists in the Windows system
                    // directory; otherwise this step is skipped without a message.
                    if (cboSelectionCriteria.Text.Contains("Encrypt File"))
                    {
                        string path = PrintFactory.WriteTextFile(e.Result[0].ZipStream, e.Result[0].ZipName, true);

                        if (System.IO.File.Exists(System.Environment.SystemDirectory + "\\Encrypt.exe"))
                        {
                            // The files are expected in a folder named after the written zip. For
                            // example, "X.zip" becomes the folder "X\".
                            string[] lcfiles = System.IO.Directory.GetFiles(path.Replace(".zip", "\\"));
                            foreach (string i in lcfiles)
                            {
                                // Files whose path contains "CLNTEPI" are left unencrypted.
                                if (i.Contains("CLNTEPI"))
                                    continue;
                                System.Diagnostics.ProcessStartInfo psi = new System.Diagnostics.ProcessStartInfo(System.Environment.SystemDirectory + "\\Encrypt.exe");
                                // The path is quoted so names with spaces reach Encrypt.exe as one
                                // argument.
                                string lcArguments = "\"" + i + "\"";
                                psi.Arguments = lcArguments;
                                System.Diagnostics.Process loProcess = System.Diagnostics.Process.Start(psi);
                                loProcess.EnableRaisingEvents = true;
                                // Each file is encrypted in turn, waiting up to 60 seconds for
                                // each before moving to the next.
                                loProcess.WaitForExit(60000);
                                loProcess.Exited += (sender1, e1) => { loProcess.Close(); };
                            }

                            // The folder is shown to the user and opened in the shell only when at
                            // least one file was listed.
                            if (lcfiles != null && lcfiles.Length > 0)
                            {
                                MessageHelper.Show("Encrypted file save on this folder " + System.IO.Path.GetDirectoryName(lcfiles[0]));
                                System.Diagnostics.Process.Start(System.IO.Path.GetDirectoryName(lcfiles[0]));
                            }
                        }
                    }

                    // Saving is offered whether or not encryption ran. The callback receives true
                    // when the user confirms.
                    ConfirmationWindow nConfirmationWindowLive = new ConfirmationWindow("Would you Wish To Save the Early Payin Instruction ?", "Confirmation Window");
                    nConfirmationWindowLive.WorkDone += delegate(bool paraFlag)
                    {
                        if (paraFlag)
                        {
                            // The dialog's default name is the server's zip name. The raw zip
                            // bytes are written to the chosen file.
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.Zip";
                            objSFD.Filter = "All files (*.Zip)|*.Zip";
                            objSFD.DefaultFileName = e.Result[0].ZipName;
                            if (objSFD.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                                writer.Write(e.Result[0].ZipStream);
                                writer.Close();

                                // Answering Yes unpacks and opens the saved zip.
                                ErrorWindow.Result dr = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.YesNo);
                                if (dr == ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                    };

                    nConfirmationWindowLive.Show();
                }
            }
        }

        /// <summary>
        /// Space toggles the option list's popup, so it can be opened from the keyboard.
        /// </summary>
        private void cboSelectionCriteria_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (cboSelectionCriteria.IsPopupOpen)
                    cboSelectionCriteria.IsPopupOpen = false;
                else
                    cboSelectionCriteria.IsPopupOpen = true;
            }
        }
        /// <summary>
        /// Only File output lets the user edit the file name and copies. The other modes lock both
        /// fields and reset copies to 1.
        /// </summary>
        private void cboSlctOtput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Resetting to "1" keeps spnNosCopy parseable for the DOS-file request in every mode.
            spnNosCopy.Text = "1";
            // The file name text is locked but not cleared, so GetData still requires whatever
            // text it holds.
            if (cboSlctOtput.Text.Equals("Printer") || cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("Window Preview"))
            {
                ctxtFileName.IsEnabled = spnNosCopy.IsEnabled = false;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = true;
            }
            else if (cboSlctOtput.Text.Equals("File"))
            {
                ctxtFileName.IsEnabled = spnNosCopy.IsEnabled = true;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Reloads settlements when the trade date loses focus and the current list has no matching
        /// row.
        /// </summary>
        private void dtTransDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                // Only validation triggered by losing focus counts; other update sources are
                // ignored.
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    int llsettcount;
                    if (cboExchangeBooktype != null)
                    {
                        if (cboExchangeBooktype.ItemsSource != null)
                        {
                            _ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                            if (_ListFilled.Count > 0)
                            {
                                // A reload is needed when no loaded row has OP_DATE equal to the
                                // new date with group NM, NN or RN. A list loaded for the 3rd and
                                // a date changed to the 4th gives 0 and triggers a reload. An
                                // empty list triggers no reload.
                                llsettcount = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                                if (llsettcount == 0)
                                    CallSettlementDetails();
                            }
                        }
                        else
                            CallSettlementDetails();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds "CODE~OPERATION" from the selected item and shows only the CODE part in the combo
        /// text.
        /// </summary>
        private void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            lestring = (cboExchangeBooktype.SelectedItem as ExchangeMaster).CODE + "~" + (cboExchangeBooktype.SelectedItem as ExchangeMaster).OPERATION;
            string[] lcarray = lestring.Split('~');
            cboExchangeBooktype.Text = lcarray[0];
            lestring = null;
            lcarray = null;
        }

        /// <summary>
        /// Copies the chosen depository's code, name and code into the form and fields, and builds
        /// the '#'-joined Address sent to the server and the report.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DepositoryDetails _Details = (leDpDetails.SelectedItem as DepositoryDetails);
            leDpDetails.Text = _Details.CDPCODE;
            ctxtDPName.Text = _Details.DEPOSITORYNAME;
            Depository = _Details.DEPOSITORY;
            // For example, ADDRESS1 "A", ADDRESS2 "B", ADDRESS3 empty, CITY "C", STATE "S" and
            // PINCODE "P" give "A#B##C#S#P".
            Address = _Details.ADDRESS1 + "#" + _Details.ADDRESS2 + "#" + _Details.ADDRESS3 + "#" + _Details.CITY + "#" + _Details.STATE + "#" + _Details.PINCODE;
        }

        /// <summary>
        /// Ticking Entire Serial clears the serial range and locks it, so CallFunc sends 0 for both
        /// ends.
        /// </summary>
        private void chkEntireSerial_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            DevExpress.Xpf.Editors.CheckEdit chk = (DevExpress.Xpf.Editors.CheckEdit)sender;
            // The bounds are cleared on every change, whether the box is ticked or unticked.
            ctxtSerialNoFrom.Text = ctxtSerialNoTo.Text = string.Empty;
            if (chk.IsChecked.Value)
                ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
            else
                ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = true;
        }

        /// <summary>
        /// Actual Deliveries enables the serial, slip and ISIN options and sets tnActualDeliveries.
        /// CallFunc also reads the tick directly when it fetches.
        /// </summary>
        private void chkActDeliveries_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            DevExpress.Xpf.Editors.CheckEdit chk = (DevExpress.Xpf.Editors.CheckEdit)sender;
            // Unticking disables the serial, slip and ISIN controls but leaves their values as
            // they were.
            if (chk.IsChecked == true)
            {
                chkEntireSerial.IsEnabled = ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = chkClubCommonISIN.IsEnabled = true;
                chkReinitializeSlip.IsEnabled = true;
                tnActualDeliveries = 1;
            }
            else
            {
                chkEntireSerial.IsEnabled = ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = chkClubCommonISIN.IsEnabled= false;
                chkReinitializeSlip.IsEnabled = false;
                tnActualDeliveries = 0;
            }
        }

        /// <summary>
        /// Validates the ticked settlements when their popup closes and writes the summary into the
        /// combo text.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            _listselected = null;
            if (_listSettlementEntity != null)
                _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                // Groups FU, YF and YE may be ticked only on their own. If two rows are ticked and
                // one is FU, 1 is less than 2 and the message appears. If every ticked row is FU,
                // the selection is accepted.
                int countseg = _listselected.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE")).Count();
                if (countseg > 0)
                    if (countseg < _listselected.Count)
                    {
                        MessageHelper.Show("Different group Selected.");
                        return;
                    }
                // The same "exchange,group,VALLAN; " summary as on load, here trimmed before it is
                // shown.
                _SelectedString = string.Empty;
                for (int i = 0; i < _listselected.Count; i++)
                    _SelectedString += string.Format("{0},{1},{2}; ", _listselected[i].EXCHCODE, _listselected[i].GROUPNAME, _listselected[i].VALLAN);
                if (_SelectedString.Length > 0)
                    _SelectedString = _SelectedString.Substring(0, _SelectedString.Length - 2);
                cboExchangeBooktype.Text = _SelectedString;
                this.Dispatcher.BeginInvoke(delegate()
                {
                    leDpDetails.Focus();
                });
            }
            else
            {
                MessageHelper.Show("Settlement has not been Selected.");
            }
        }

        #region Grid Events
        /// <summary>
        /// Keeps split quantities within the actual quantity while the user edits the grid. Any
        /// conversion error is logged by the catch below.
        /// </summary>
        private void gvwEarlyPayin_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                AppControls.EvraNex view = (AppControls.EvraNex)sender;
                if (e.Column.FieldName == "NACTUALQTY")
                {
                    // Setting an actual quantity to 0 also sets that row's split quantity to 0.
                    if (Convert.ToInt32(e.Value.ToString()) == 0)
                    {
                        grEarlyPayin.SetCellValue(e.RowHandle, grEarlyPayin.Columns["NSPLITQTY"], 0);
                    }
                }
                // Only a real change in split quantity is checked. Both quantities are read from
                // the focused row.
                if (e.Column.FieldName == "NSPLITQTY")
                {
                    if (e.OldValue.ToString() != e.Value.ToString())
                    {
                        // allowedQty is the actual quantity of the row.
                        int allowedQty = Convert.ToInt32(grEarlyPayin.GetCellValue(gvwEarlyPayin.FocusedRowHandle, "NACTUALQTY"));
                        int splitQty = Convert.ToInt32(grEarlyPayin.GetCellValue(gvwEarlyPayin.FocusedRowHandle, "NSPLITQTY"));

                        // A negative split and a split above the actual quantity are both reset to
                        // the actual quantity. With an actual quantity of 50, a split of 70
                        // becomes 50.
                        if (splitQty < 0)
                        {
                            grEarlyPayin.SetCellValue(e.RowHandle, grEarlyPayin.Columns["NSPLITQTY"], allowedQty);

                            ErrorWindow.Result dr = MessageHelper.Show("Allowable Quantity cannot be Less than Zero");
                            if (dr == ErrorWindow.Result.Ok)
                            {
                                gvwEarlyPayin.FocusedRowHandle = e.RowHandle;
                                grEarlyPayin.CurrentColumn = grEarlyPayin.Columns["NSPLITQTY"];
                                return;
                            }
                        }
                        else if (splitQty > allowedQty)
                        {
                            // Once the message is acknowledged with Ok, focus returns to the same
                            // split cell.
                            grEarlyPayin.SetCellValue(e.RowHandle, grEarlyPayin.Columns["NSPLITQTY"], allowedQty);

                            ErrorWindow.Result dr = MessageHelper.Show("Split Quantity cannot be Greater than Allowable Quantity");
                            if (dr == ErrorWindow.Result.Ok)
                            {
                                gvwEarlyPayin.FocusedRowHandle = e.RowHandle;
                                grEarlyPayin.CurrentColumn = grEarlyPayin.Columns["NSPLITQTY"];
                                return;
                            }
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #endregion Events

        #region Combobox SpaceBar
        /// <summary>
        /// Space toggles the popup of whichever ComboBoxEdit raised the event; other control types
        /// are ignored.
        /// </summary>
        private void cboSlctOtput_KeyDown(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (control is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit cbo = (DevExpress.Xpf.Editors.ComboBoxEdit)control;
                    if (cbo.IsPopupOpen)
                        cbo.ClosePopup();
                    else
                        cbo.ShowPopup();
                }
            }
        }
        #endregion

        #region Control Info
        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Early Payin Instruction";
        }

        /// <summary>
        /// Control that receives focus when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cboSlctOtput; }
        }

        #endregion

        /// <summary>
        /// Runs after ExportClick's upload finishes. It reads the remaining options from the
        /// selection text and asks the data service to build the export from the uploaded file.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // The handler detaches itself.
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                IsLoading = true;
                tcDelPositionFile = string.Empty;
                bool PrincipalToEarlyPayin = cboSelectionCriteria.Text.Contains("Principal To Earlypayin");
                string tcTempPosition = "";
                // Each option becomes 1 when its caption appears in the selection text, otherwise
                // 0. The position file, temp position, prefix table and transfer flag are sent
                // empty.
                int lnPrefix = cboSelectionCriteria.Text.Contains("Prefix Format") ? 1 : 0;
                string lcPrefixTable = "";
                string lcPhyTransFlag = "";
                int lcPhyTransferFormate = cboSelectionCriteria.Text.Contains("Physical Transfer") ? 1 : 0;
                int FutureFormat = cboSelectionCriteria.Text.Contains("EASI Format") ? 1 : 0;
                int DailyScripMaster = cboSelectionCriteria.Text.Contains("Use Daily Scrip Master") ? 1 : 0;
                DateTime dtPrevDate = dtTransDate.DateTime;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.ExportEarlyPayinCompleted += new EventHandler<ExportEarlyPayinCompletedEventArgs>(objQuanevo_ExportEarlyPayinCompleted);
                // The first argument is the uploaded file name. The trade date goes as the last
                // argument; the previous execution date editor supplies a separate one.
                objQuanevo.ExportEarlyPayinAsync(tcXmlfile, leDpDetails.Text, tnSpeedeformat, tnActualDeliveries, tnDirectexport, dtExcecutionDate.DateTime, tnNsdledpm, Depository, tnTransnet, tcDelPositionFile, dtPrevExcecutionDate.DateTime, PrincipalToEarlyPayin, tcTempPosition, lnPrefix, lcPrefixTable, lcPhyTransFlag, lcPhyTransferFormate, FutureFormat, DailyScripMaster, dtPrevDate);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the upload failure and detaches the handler.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// After the notional rows are uploaded, the data service is asked to produce the notional
        /// file under the uploaded name.
        /// </summary>
        void fileuploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {

            // The name reported by the uploader is the one sent to GetNotionalfileAsync.
            NotFilename = e.ItemInfo.Name;
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.GetNotionalfileCompleted += new EventHandler<GetNotionalfileCompletedEventArgs>(objQuanevo_GetNotionalfileCompleted);
            objQuanevo.GetNotionalfileAsync(NotFilename);
        }

        void fileuploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Builds the details report for notional mode from the file that GetNotionalfileAsync
        /// returned.
        /// </summary>
        void objQuanevo_GetNotionalfileCompleted(object sender, GetNotionalfileCompletedEventArgs e)
        {
            try
            {
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // Only the file-name part of the returned path is used to download the file
                    // from the web folder.
                    string name = System.IO.Path.GetFileName(e.Result);
                    Model.clsZipFile _result = null;
                    if (!string.IsNullOrWhiteSpace(name))
                    {
                        _result = objMySrv.DownloadFileWeb(name);
                        if (_result != null)
                        {
                            DeCompressor.UnZipFile(_result, ".txt", false);
                            // Unpacking leaves the file under the .zip form of the returned name;
                            // it is renamed to the plain name the report expects.
                            System.IO.File.Move(bllBase.getDownloadPath() + _result.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + name);
                        }
                    }
                    // Same parameters as the actual-delivery details report, except ListFileName,
                    // which gets the full value returned by the service.
                    EarlyPayInRPT _xRetainability = new EarlyPayInRPT();
                    int lcIncBlankLine = ((cboSelectionCriteria.Text.Contains("Extra Blank Line")) ? 1 : 0);
                    _xRetainability.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    _xRetainability.Parameters["ExecutionDate"].Value = dtExcecutionDate.DateTime.ToString("dd/MM/yyyy");
                    _xRetainability.Parameters["CDPCODE"].Value = leDpDetails.Text;
                    _xRetainability.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _xRetainability.Parameters["lcFirmName"].Value = CurrentCompany.Telnofen;
                    _xRetainability.Parameters["Address"].Value = Address;
                    // The first row's serial number is used, so lstmainEarlypayin must still hold
                    // rows.
                    _xRetainability.Parameters["ListFileName"].Value = e.Result;
                    _xRetainability.Parameters["SerialNo"].Value = lstmainEarlypayin[0].SERIAL;
                    _xRetainability.Parameters["BlankLine"].Value = Convert.ToBoolean((cboSelectionCriteria.Text.Contains("Extra Blank Line")) ? 1 : 0);
                    // Here tnActualDel is passed as is, without the Club Common ISIN override used
                    // in the other branch.
                    _xRetainability.Parameters["tnActualDel"].Value = tnActualDeliveries;
                    ReportModel rptModel = new ReportModel(_xRetainability, this, "Report Details", true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Dispose
        /// <summary>
        /// Aborts the service clients and detaches their handlers, clears the lists, and releases
        /// every field and named control. No method of this class may run after Dispose, because
        /// the controls are null.
        /// </summary>
        public void Dispose()
        {
            // Only the most recent client in each field is aborted and detached.
            if (objMySrv != null)
            {
                objMySrv.Abort();
                objMySrv.GetEarlyDpDetailsCompleted -= new EventHandler<GetEarlyDpDetailsCompletedEventArgs>(objMySrv_GetEarlyDpDetailsCompleted);
                objMySrv.GetEarlypayInCompleted -= new EventHandler<GetEarlypayInCompletedEventArgs>(objMySrv_GetEarlypayInCompleted);
                objMySrv.getEarlypayinDosFileCompleted -= new EventHandler<getEarlypayinDosFileCompletedEventArgs>(objMySrv_getEarlypayinDosFileCompleted);
                objMySrv = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.ExportEarlyPayinCompleted -= new EventHandler<ExportEarlyPayinCompletedEventArgs>(objQuanevo_ExportEarlyPayinCompleted);
                objQuanevo.GetNotionalfileCompleted -= new EventHandler<GetNotionalfileCompletedEventArgs>(objQuanevo_GetNotionalfileCompleted);
                objQuanevo = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // Each list is cleared before its field is set to null.
            if (_listSettlementEntity != null)
                _listSettlementEntity.Clear();
            _listSettlementEntity = null;
            if (lstmainEarlypayin != null)
                lstmainEarlypayin.Clear();
            lstmainEarlypayin = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (lstSelection != null)
                lstSelection.Clear();
            lstSelection = null;
            if (Ecode != null)
                Ecode.Clear();
            Ecode = null;
            if (_listDpName != null)
                _listDpName.Clear();
            _listDpName = null;
            if (_listselected != null)
                _listselected.Clear();
            _listselected = null;
            if (result != null)
                result.Clear();
            result = null;
            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;
            if (_ListFilled != null)
                _ListFilled.Clear();
            _ListFilled = null;
            // Item sources are released before the controls themselves are set to null.
            cboExchangeBooktype.ItemsSource = null;
            cboSlctOtput.ItemsSource = null;
            leDpDetails.ItemsSource = null;
            cboSelectionCriteria.ItemsSource = null;
            grEarlyPayin.ItemsSource = null;
            Depository = null;
            Operation = null;
            Address = null;
            lcFileName = null;
            tcXmlfile = null;
            tcCashSettlementFilter = null;
            tcExchange = null;
            tcExcashsettlementfilter = null;
            tcDematsettlementfilter = null;
            NotFilename = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            _exchange = null;
            _booktype = null;
            tcTempSettlement = null;
            _filename = null;
            lctxtfile = null;
            _SelectedString = null;
            lestring = null;
            tcDelPositionFile = null;
            _Zipstream = null;
            objUploader = null;
            TabActLetter = null;
            fileuploader = null;
            docDetails = null;
            docDetails1 = null;
            objSFD = null;
            grdColumnGenerate = null;
            tabControl = null;
            TabSelection = null;
            Layout = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            dtTransDate = null;
            ctxtFileName = null;
            Layout = null;
            // Dropping the data context and content detaches the visual tree from this control.
            this.DataContext = null;
            this.Content = null;
            lytNosCopy = null;
            spnNosCopy = null;
            cboExchangeBooktype = null;
            leDpDetails = null;
            ctxtDPName = null;
            dtExcecutionDate = null;
            cboSelectionCriteria = null;
            lgActDel = null;
            chkActDeliveries = null;
            chkReinitializeSlip = null;
            chkEntireSerial = null;
            ctxtSerialNoFrom = null;
            ctxtSerialNoTo = null;
            chkClubCommonISIN = null;
            Crud = null;
            TabLdDetails = null;
            grEarlyPayin = null;
            gvwEarlyPayin = null;
            TabDetails = null;
            tnSpeedeformat = 0;
            tnDirectexport = 0;
            tnNsdledpm = 0;
            tnTransnet = 0;
            tnLastserialno = 0;
        }
        #endregion
    }
    #endregion
}
