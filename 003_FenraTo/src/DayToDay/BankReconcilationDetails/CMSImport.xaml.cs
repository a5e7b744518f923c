/*
 * Drives one screen in three modes picked by the option string given to the constructor.
 * "brReceiptImport" and the default mode each read a CSV file into the grid, upload the rows as
 * one compressed byte array, and let a day-to-day service apply them; the rows it returns replace
 * the grid. "braddonpart21795" is a read-only market rate view: rows are fetched by date range and
 * scrip codes, scrip codes can be picked in a search window, and the grid can be exported to
 * Excel. In every mode a role lookup enables the Import or Save button after construction. All
 * service calls are asynchronous, and each completion handler writes its result straight into
 * dgvRequest.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using FenraTo.DayToDay.BankReconcilationDetails;
using Microsoft.Win32;
using System.IO;
using FenraTo.UtilityServiceProxy;
using Model;
using DevExpress.Xpf.Grid;
using System.ComponentModel;
using FenraTo.MasterProxy;
using System.Windows.Controls.Primitives;
using System.ServiceModel;
using TalteTra;
using System.Diagnostics;
using System.Reflection;

namespace FenraTo.DayToDay.BankReconcilationDetails
{
    /// <summary>
    /// Interaction logic for CMSImport.xaml
    /// </summary>
    public partial class CMSImport : BaseControl, IBaseControl
    {
        #region Global Variable
        /// <summary>
        /// Service clients are created fresh by ServiceFactory at each call that needs one, and
        /// kept here so Dispose can detach handlers and abort them.
        /// </summary>
        DayToDayServiceClient _DayToDayProxy = null;
        UtilityServiceClient _UtilityProxy = null;
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Set by CommandSave for each save; its completion and error handlers end the loading
        /// state or pass the uploaded item name on to the service.
        /// </summary>
        Uploader oUpload = null;
        /// <summary>
        /// Mode selector set once in the constructor; nearly every method branches on it, and any
        /// value other than the two named strings means the delivery status mode.
        /// </summary>
        string OptionType = string.Empty;
        string _Title = string.Empty;
        /// <summary>
        /// Starts as one window that the constructor wires up, but CommandSearch replaces it with a
        /// new window on every search.
        /// </summary>
        private LDSearchWindow frmSearch = new LDSearchWindow();
        /// <summary>
        /// Holds the last company list fetched for the search window.
        /// </summary>
        private List<GetCompanyListTbl> _Companylist = new List<GetCompanyListTbl>();
        /// <summary>
        /// Shared by the role lookup, the sample file request and option history logging; several
        /// commands overwrite it with a new client.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        App app = (App)Application.Current;
        #endregion

        /// <summary>
        /// Order matters: the mode must be stored before ShortCutBind, CheckRole,
        /// GridColumnGenerator and ButtonFunction, because all of them read OptionType.
        /// </summary>
        public CMSImport(string pOptionType)
        {
            InitializeComponent();
            OptionType = pOptionType;
            ShortCutBind();
            this._CurrActionControl = this.myActCtrl;
            // Market rate mode hides Save and Import, shows Refresh, Excel and Search, and shows
            // the date range and scrip selection panel.
            if (OptionType == "braddonpart21795")
            {
                myActCtrl.ShowSave = false;
                myActCtrl.ShowImport = false;
                myActCtrl.EnableButton(ButtonType.Export, false);
                myActCtrl.ShowRefresh = true;
                myActCtrl.ShowExportToExcel = true;
                myActCtrl.ShowSearch = true;
                lytgSelectionCriteria.Visibility = Visibility.Visible;
                // Formatting the current time as dd/MM/yyyy and parsing it back drops the time
                // part, so both dates start at midnight today.
                dtxtStartDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtxtEndDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                frmSearch.Hide();
                frmSearch.Closed += new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                CheckRole();
            }
            else if (OptionType == "brReceiptImport")
            {
                myActCtrl.ShowSampleFile = true;
                CheckRole();
            }
            else
            {
                CheckRole();
            }

            GridColumnGenerator();
            ButtonFunction();
        }

        #region Search for Company
        /// <summary>
        /// Removes the radio button handler, then removes and re-adds SearchDone so the window
        /// keeps exactly one SearchDone subscription, and clears the items left in the closed
        /// window.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.ItemsSource = string.Empty;
        }

        /// <summary>
        /// The checked radio button's content selects the filter: "Confirm" does nothing, "All"
        /// sends no filter, "0-9" matches accounts whose first character's ASCII code is outside
        /// 65–90 (A–Z), and any other label becomes a prefix match on fibsacct. For example "B"
        /// gives " And fibsacct like 'B%' ".
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string htype = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                string filter = string.Empty;
                if (htype != "Confirm")
                {
                    if (htype == "All")
                        filter = string.Empty;
                    else if (htype == "0-9")
                        filter = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        filter = " And fibsacct like '" + htype.Replace("'", "''") + "%' ";
                    // Case 2 is passed through unchanged to the master service together with the
                    // filter text.
                    int icase = 2;
                    // The handler is attached just before the async call, and the completion
                    // handler detaches it again, so each call is handled once.
                    _MasterProxy.GetcompanylisttblCompleted += new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(_MasterProxy_GetcompanylisttblCompleted);
                    _MasterProxy.GetcompanylisttblAsync(icase, filter);                 
                    frmSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception _Err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Err.Message, _Err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unpacks the compressed reply and fills the search grid, and turns the grid's loading
        /// panel off once the reply has been unpacked.
        /// </summary>
        void _MasterProxy_GetcompanylisttblCompleted(object sender, FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs e)
        {
            try
            {
                ((MasterServiceClient)sender).GetcompanylisttblCompleted -= new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(_MasterProxy_GetcompanylisttblCompleted);
                List<ListContainer> container = null;
                // Data is read only when ErrorHandle and Execute both return true; the first
                // container's ListItem holds the compressed company list.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out container))
                {
                    _Companylist = DeCompressor.Execute<List<GetCompanyListTbl>>(container[0].ListItem);
                    frmSearch.GridControl.ShowLoadingPanel = false;
                    if (_Companylist.Count > 0)
                    {
                        frmSearch.ItemsSource = _Companylist;
                    }
                    else
                    {
                        // An empty list is still bound, so rows from an earlier search are cleared
                        // before the "No data found" message.
                        frmSearch.ItemsSource = _Companylist;
                        MessageHelper.Show("No data found", "Data");
                    }
                }
            }
            catch (Exception _Err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Err.Message, _Err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region  Ceck Action Buttons Rule
        /// <summary>
        /// Creates the addon client once, pointed at the application's current URL, then asks for
        /// the role flag of the option key that matches the mode.
        /// </summary>
        private void CheckRole()
        {            
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress address = new System.ServiceModel.EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = address;
            }
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // Mode to role key: "brReceiptImport" maps to RELRECEIPTIMPORT, "braddonpart21795" to
            // MARKETIMPORT, and any other mode to CHANGEDELIVERYREQUESTSTATUS.
            mOptionHistory.GetRolesDetailsAsync(this.OptionType == "brReceiptImport" ? "RELRECEIPTIMPORT" :
                                                this.OptionType == "braddonpart21795" ? "MARKETIMPORT" : "CHANGEDELIVERYREQUESTSTATUS", "", "");
        }
        /// <summary>
        /// The first result element, converted to bool, enables Save in market rate mode or Import
        /// in the other modes; an error is shown, and an empty or null result leaves the buttons
        /// unchanged.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                if(OptionType == "braddonpart21795") myActCtrl.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                else myActCtrl.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
            }
        }
        #endregion

        #region ButtonFunction
        /// <summary>
        /// Binds every action button to its command in all modes; the constructor decides which of
        /// those buttons are visible.
        /// </summary>
        void ButtonFunction()
        {
            myActCtrl.ImportFunc = CommandImport;
            myActCtrl.SaveFunc = CommandSave;
            myActCtrl.RefreshFunc = CommandRefresh;
            myActCtrl.ExportToExcelFunc = CommandExcel;
            myActCtrl.SearchFunc = CommandSearch;
            // Always returns true after showing the shortcut key panel.
            myActCtrl.InfoFunc = new Func<bool>(() =>
                    {
                        InfoClick();
                        return true;
                    });
            if (OptionType == "brReceiptImport")
            {
                myActCtrl.SampleFileFunc = CommandSampleFile;
            }
        }

        /// <summary>
        /// Requests a CSV sample file under the DalvezoReceiptImport option; ButtonFunction wires
        /// this only in receipt import mode.
        /// </summary>
        private bool CommandSampleFile()
        {
            string jOption = OptionType == "brReceiptImport" ? "DalvezoReceiptImport" : "";
            string type = "Csv File";
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync(jOption, type, this);
            return true;
        }
        /// <summary>
        /// Builds the search window grid from pipe-separated lists in matching positions: the three
        /// columns are a select check field NSelect, OOWNCODE and FIBSACCT. SearchDone later reads
        /// NSelect and OOWNCODE.
        /// </summary>
        public void GridColumnGeneratorForScrip()
        {
            try
            {
                frmSearch.Columns.Clear();
                SearchBox lSearchBox = new SearchBox();
                string columnName = string.Empty;
                string columnFieldName = string.Empty;
                string columnWidth = string.Empty;
                string columnAligment = string.Empty;
                string columnEditable = string.Empty;
                string columnReadOnly = string.Empty;
                columnName = "Select|Scrip Code| Security Name";
                columnFieldName = "NSelect|OOWNCODE|FIBSACCT";
                columnEditable = "Y|Y|Y";
                columnWidth = "100|120|300";
                columnAligment = "K|C|C";
                columnReadOnly = "N|N|N";
                lSearchBox.Generate(columnName, columnFieldName, columnEditable, columnWidth, columnAligment, columnReadOnly, frmSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Lists the shortcut keys shown by the info panel: Refresh, Excel and Search in market
        /// rate mode, otherwise Import and Save. The Refresh and Save entries carry the same role
        /// key that CheckRole asks for in that mode.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> storShortCutList = new List<tbllds>();
            if(OptionType == "braddonpart21795") {
                storShortCutList.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "MARKETIMPORT" });
                storShortCutList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                storShortCutList.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            }
            else {
                storShortCutList.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
                storShortCutList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = OptionType == "brReceiptImport" ? "RELRECEIPTIMPORT" : "CHANGEDELIVERYREQUESTSTATUS" });
            }
            ShortcutKeyInfo.FillGrid(storShortCutList, true);
        }
        
        /// <summary>
        /// Ends the loading state, detaches itself and shows the upload error text.
        /// </summary>
        void oUpload_UploadError(object sender, UploadErrorEventArgs e)
        {
            this.IsLoading = false;
            oUpload.UploadError -= new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Reads the date range from the editors' display text after Helper.year4Dig, parsed as
        /// dd/MM/yyyy with en-GB culture, and sends it with the comma-separated scrip codes and
        /// screen number 1 to getMarketRate. The reply replaces the grid.
        /// </summary>
        private bool CommandRefresh()
        {
            DateTime _FromDate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime _ToDate = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            int Screen = 1;
            string SCripCode = ctxtScripCode.Text;
            this.IsLoading = true;
            _UtilityProxy = ServiceFactory.CreateUtilityServiceClient();
            _UtilityProxy.getMarketRateCompleted += new EventHandler<FenraTo.UtilityServiceProxy.getMarketRateCompletedEventArgs>(_UtilityProxy_getMarketRateCompleted);
            _UtilityProxy.getMarketRateAsync(_FromDate, _ToDate, Screen, SCripCode);
            return true;
        }

        /// <summary>
        /// Each search builds a new window, wires the radio button and SearchDone handlers,
        /// rebuilds its columns and shows it modally; rows arrive only once a radio button is
        /// checked.
        /// </summary>
        private bool CommandSearch()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            GridColumnGeneratorForScrip(); 
            frmSearch.ShowDialog();
            return true;
        }
        /// <summary>
        /// Gathers every row from each selected group in molSelectedItems, joins the OOWNCODE of
        /// each checked row into a list with a trailing comma, and merges it into the scrip code
        /// box with spaces removed.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                List<GetCompanyListTbl> data = new List<GetCompanyListTbl>();
                string ScripCode = string.Empty;
                for (Int16 i = 0; i < frmSearch.molSelectedItems.Count; i++)
                {
                    KeyValuePair<string, object> item = frmSearch.molSelectedItems.ElementAt(i);
                    // Each entry's value is treated as an IList<object> of GetCompanyListTbl rows.
                    foreach (var x in item.Value as IList<object>)
                        data.Add(x as GetCompanyListTbl);
                }
                foreach (GetCompanyListTbl x in data)
                    if (x.NSelect == true)
                        ScripCode = ScripCode + x.OOWNCODE + ",";
                // Nothing checked leaves the scrip code box unchanged.
                if (ScripCode != "")
                {
                    ctxtScripCode.Text = FormatUDSFiled(ctxtScripCode.Text.Replace(" ", ""), ScripCode.Replace(" ", ""));
                }
                frmSearch.Hide();
                frmSearch.DataContext = null;
                completedWork = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void FetchingRecord(int nRecordNo)
        {
            ctxtScripCode.Text = _Companylist[nRecordNo].OOWNCODE;
        }
        /// <summary>
        /// Appends each non-blank code from the new list that _OldString.Contains does not already
        /// report, then strips a leading comma. Example: old "A1,B2" and new "B2,C3," skips B2 and
        /// the empty last piece and gives "A1,B2,C3"; old "" and new "C3," gives ",C3", which is
        /// trimmed to "C3".
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {            
            string strFinalString = _OldString;
            string[] sets = _NewString.Split(',');
            foreach (string st in sets)
            { if (st.Trim() != string.Empty) if ((!_OldString.Contains(st))) strFinalString = strFinalString + String.Format(",{0}", st); }
            if (strFinalString.Length > 0) if (strFinalString.Substring(0, 1).Contains(",")) strFinalString = strFinalString.Substring(1, strFinalString.Length - 1);
            return strFinalString;
        }
        #region Excel Functionality
        /// <summary>
        /// Exports only when the grid has an items source; otherwise it shows a message and returns
        /// false.
        /// </summary>
        private bool CommandExcel()
        {
            if (dgvRequest.ItemsSource != null)
            {
                // Each mode gets its own option label and segment ID for the history log; the text
                // before the first '-' of the label is sent as the menu group.
                string Option = string.Empty + string.Empty;
                int SegmentID = 0;
                if (OptionType == "brReceiptImport")
                {
                    Option = "Personal Addon II - Dalvezo Receipt Request - Receipt Import";
                    SegmentID = 2218;
                }
                else if (OptionType == "braddonpart21795")
                {
                    Option = "General Utilities I - Addon Utilities (II) - Market Rate";
                    SegmentID = 1795;
                }
                else
                {
                    Option = "Personal Addon I - Change Delivery Request Status";
                    SegmentID = 2391;
                }
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);                
                // The history call is not awaited; its handler only detaches itself.
                mOptionHistory.OptionHistoryAsync(Option.Split(new char[] { '-' }).FirstOrDefault(), Option + " - Excel Click", SegmentID);
                this.IsLoading = true;
                // Clearing the grid filter before export makes the export cover all bound rows,
                // not just the filtered ones.
                dgvRequest.FilterString = null;
                string _Format = string.Empty;

                string txtHeading = "AUDIT CASH-BANK ENTRIES DELETE FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + _Format + " Date From: " + dtxtStartDate.DisplayText + " To: " + dtxtEndDate.DisplayText;
                // DTRANDATE and CSCRIPNAME are passed with the colours Cyan and Yellow, in
                // matching order. A returned status message is shown only if it is not blank.
                string strStatusMessage = ExportToExcel.ExportDataGrid(dgvRequest, "MarketRate", "MarketRate", txtHeading,
                                       CurrentCompany.Telnofen, "DTRANDATE|CSCRIPNAME", "Cyan|Yellow", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(strStatusMessage))
                {
                    MessageHelper.Show(strStatusMessage, "Export Done", dtxtStartDate);
                }
                this.IsLoading = false;
                return true;
            }
            else
            {
                MessageHelper.Show("Data does not exist to Export", "No Data", dtxtStartDate);
                return false;
            }
        }
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion
        /// <summary>
        /// Requires bound rows that are visible; the bound list is compressed to bytes, and the
        /// cast picks List&lt;ImportRequest&gt; in receipt mode and List&lt;DematRequestSC&gt;
        /// otherwise. The loading panel stays up until the upload fails or the service reply
        /// arrives.
        /// </summary>
        private bool CommandSave()
        {
            if (dgvRequest.ItemsSource != null && dgvRequest.VisibleRowCount > 0)
            {
                StartLoadingPanel("Update the Data..");
                byte[] arrData;
                if (OptionType == "brReceiptImport")
                {
                    arrData = DeCompressor.ExecuteCompressInByte((List<ImportRequest>)dgvRequest.ItemsSource);
                    // The Uploader gets an empty name; the completion handler later passes the
                    // ItemInfo.Name it reports on to the service.
                    oUpload = new Uploader(string.Empty, arrData);
                }
                else
                {
                    arrData = DeCompressor.ExecuteCompressInByte((List<DematRequestSC>)dgvRequest.ItemsSource);
                    oUpload = new Uploader(string.Empty, arrData);
                }
                oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
                oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                oUpload.StartUpload();
            }
            else
            {
                MessageHelper.Show("Data does not exist to save!");
                return false;
            }
            return true;
        }
        /// <summary>
        /// Logs an option history entry before the file dialog opens, so the entry is logged even
        /// if the user cancels.
        /// </summary>
        private bool CommandImport()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionType == "brReceiptImport")
                mOptionHistory.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Receipt Import Click", 2218);
            else
                mOptionHistory.OptionHistoryAsync("Personal Addon I", "Change Delivery Request Status - Save Click", 2391);

            Stream myStream = null;
            StreamReader PortList = null;
            try
            {
                OpenFileDialog oOpenDialog = new OpenFileDialog();
                oOpenDialog.Multiselect = false;
                oOpenDialog.Filter = "CSV files (*.csv)|*.csv";
                if (oOpenDialog.ShowDialog() == true)
                {                   
                    myStream = oOpenDialog.OpenFile();
                    PortList = new StreamReader(myStream, false);
                    // The first line is read and dropped as a header, so a file with only one line
                    // leaves an empty result.
                    String sLine = PortList.ReadLine();
                    sLine = PortList.ReadLine();
                    if (OptionType == "brReceiptImport")
                    {
                        List<ImportRequest> im = new List<ImportRequest>();
                        while (sLine != null)
                        {
                            // A plain comma split is used, so a field that holds a comma changes
                            // the field count and the row is dropped.
                            String[] values = sLine.Split(new char[] { ',' });
                            // Only rows with exactly 8 fields are kept. For example
                            // "101,C001,555,P,C,ok,1500.50,Y" gives ReferenceNo 101 and Amount
                            // 1500.5; a field that fails conversion throws and ends the whole
                            // import with the "Invalid file" message.
                            if (values.Length == 8)
                            {
                                im.Add(new ImportRequest
                                {
                                    ReferenceNo = Convert.ToInt32(values[0]),
                                    Clientcode = Convert.ToString(values[1]),
                                    ChequeNo = Convert.ToString(values[2]),
                                    CurrStatus = Convert.ToString(values[3]),
                                    NewStatus = Convert.ToString(values[4]),
                                    Remarks = Convert.ToString(values[5]),
                                    Amount = Convert.ToDouble(values[6]),
                                    Cms = Convert.ToString(values[7])
                                });
                            }
                            sLine = PortList.ReadLine();
                        }
                        // The receipt list is bound even when it is empty, replacing whatever the
                        // grid showed before.
                        dgvRequest.ItemsSource = im;
                    }
                    else
                    {
                        List<DematRequestSC> dSC = new List<DematRequestSC>();
                        while (sLine != null)
                        {
                            String[] values = sLine.Split(new char[] { ',' });
                            // Delivery status rows need exactly 7 fields; NTOKENNUMBER must parse
                            // as an int and NQUANTITYTGIVEN as a double, or the import stops in
                            // the catch below.
                            if (values.Length == 7)
                            {
                                dSC.Add(new DematRequestSC
                                {
                                    CCLIENTCODE = Convert.ToString(values[0]),
                                    CSCRIPCODE = Convert.ToString(values[1]),
                                    NTOKENNUMBER = Convert.ToInt32(values[2]),
                                    NQUANTITYTGIVEN = Convert.ToDouble(values[3]),
                                    CSTATUS = Convert.ToString(values[4]),
                                    CNEWSTATUS = Convert.ToString(values[5]),
                                    CREMARK = Convert.ToString(values[6])
                                });
                            }
                            sLine = PortList.ReadLine();
                        }
                        // When no row qualifies, the grid keeps its previous contents and a bad
                        // file message is shown.
                        if (dSC.Count != 0)
                        {
                            dgvRequest.ItemsSource = dSC;
                        }
                        else
                        {
                            MessageHelper.Show("Invalid file !!", "Bad File");
                        }
                    }
                }
            }
            catch (Exception)
            {
                MessageHelper.Show("Invalid file !!", "Bad File");
            }
            finally
            {
                // The reader and stream are closed whether the import succeeded, failed or the
                // dialog was cancelled.
                if (PortList != null) PortList.Close();
                if (myStream != null) myStream.Close();
                myStream = null;
                PortList = null;
            }
            return true;
        }

        #endregion

        /// <summary>
        /// Picks one column layout per mode as pipe-separated lists in matching positions and hands
        /// them to SearchBox.Generate for dgvRequest; errors are only logged.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                dgvRequest.Columns.Clear();
                string columnName = string.Empty;
                string columnFieldName = string.Empty;
                string columnEditable = string.Empty;
                string columnWidth = string.Empty;
                string columnAligment = string.Empty;
                string columnReadOnly = string.Empty;
                if (OptionType == "brReceiptImport")
                {
                    columnName = "Reference #|Client Code|Cheque #|Current Status|New Status|Remark|Amount|CMS/Non CMS|Status";
                    columnFieldName = "ReferenceNo|Clientcode|ChequeNo|CurrStatus|NewStatus|Remarks|Amount|Cms|Status";
                    columnEditable = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    columnWidth = "80|100|80|90|90|250|90|60|150";
                    columnAligment = "C|C|C|C|C|C|C|C|C";
                    columnReadOnly = "N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "braddonpart21795")
                {
                    columnName = "Transaction Date|Scrip Code|Scrip Name|Srike Price|OT|Market|Prev. Close Price|High Price|Low Price|Open Price|Low Circuit Limit|Upper Circuit Limit|No of Trades|Vol Traded Today|Vol Quantity|Last Update Date|52 Week Low|52 Week High|Final End of Day";
                    columnFieldName = "DTRANDATE|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|NMARKET|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                    columnEditable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    columnWidth = "90|90|180|90|60|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    columnAligment = "D|C|C|N2|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|D|N2|N2|N2";
                    columnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    columnName = "Client Code|Scrip Code|Tokan Number|Released Qty|Old Status|New Status|Remark|Update Status";
                    columnFieldName = "CCLIENTCODE|CSCRIPCODE|NTOKENNUMBER|NQUANTITYTGIVEN|CSTATUS|CNEWSTATUS|CREMARK|UPDATESTATUS";
                    columnEditable = "Y|Y|Y|Y|Y|Y|Y|Y";
                    columnWidth = "100|100|100|90|200|200|150|150";
                    columnAligment = "C|C|N|N|C|C|C|C";
                    columnReadOnly = "N|N|N|N|N|N|N|N";
                }
                SearchBox lSearchBox = new SearchBox();
                lSearchBox.Generate(columnName, columnFieldName, columnEditable, columnWidth, columnAligment, columnReadOnly, dgvRequest);
                // The option type column gets the OpnTypColumnTemplate display template from this
                // control's resources; this looks up the COPTIONTYPE column that Generate created.
                if (OptionType == "braddonpart21795") dgvRequest.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate"] as ControlTemplate;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }

        }

        /// <summary>
        /// Runs the server step only when the upload state is Uploaded. Receipt mode calls
        /// ImportUpdate; the other mode logs a save history entry and calls ChangeDeliveryStatus.
        /// Both get the uploaded item name.
        /// </summary>
        void oUpload_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            oUpload.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Uploaded)
            {
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                if (OptionType == "brReceiptImport")
                {
                    _DayToDayProxy.ImportUpdateCompleted += new EventHandler<FenraTo.DayToDayProxy.ImportUpdateCompletedEventArgs>(_DayToDayProxy_ImportUpdateCompleted);
                    _DayToDayProxy.ImportUpdateAsync(e.ItemInfo.Name);
                }
                else
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Personal Addon I", "Change Delivery Request Status - Save Click", 2391);

                    _DayToDayProxy.ChangeDeliveryStatusCompleted += new EventHandler<FenraTo.DayToDayProxy.ChangeDeliveryStatusCompletedEventArgs>(_DayToDayProxy_ChangeDeliveryStatusCompleted);
                    _DayToDayProxy.ChangeDeliveryStatusAsync(e.ItemInfo.Name);
                }
            }
        }

        /// <summary>
        /// Ends the loading state; on success the returned rows replace the grid, so what is shown
        /// afterwards is what the service sent back.
        /// </summary>
        void _DayToDayProxy_ChangeDeliveryStatusCompleted(object sender, FenraTo.DayToDayProxy.ChangeDeliveryStatusCompletedEventArgs e)
        {
            this.IsLoading = false;
            List<DematRequestSC> Results = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out Results))
            {
                dgvRequest.ItemsSource = Results;
            }
        }

        /// <summary>
        /// Same pattern for receipt import: loading ends, and only a reply that passes ErrorHandle
        /// and Execute replaces the grid.
        /// </summary>
        void _DayToDayProxy_ImportUpdateCompleted(object sender, FenraTo.DayToDayProxy.ImportUpdateCompletedEventArgs e)
        {
            this.IsLoading = false;
            List<ImportRequest> Results = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out Results))
            {
                dgvRequest.ItemsSource = Results;
            }
        }        

        /// <summary>
        /// Detaches itself, ends the loading state and binds the market rate rows when the reply
        /// unpacks.
        /// </summary>
        void _UtilityProxy_getMarketRateCompleted(object sender, FenraTo.UtilityServiceProxy.getMarketRateCompletedEventArgs e)
        {
            _UtilityProxy.getMarketRateCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getMarketRateCompletedEventArgs>(_UtilityProxy_getMarketRateCompleted);
            this.IsLoading = false;
            List<getMarketRateSC> Results = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out Results))
            {
                dgvRequest.ItemsSource = Results;
            }
        }

        /// <summary>
        /// Returns the screen title for the mode, with the delivery status title for any
        /// unrecognised mode.
        /// </summary>
        public string GetTitle()
        {
            if (OptionType == "brReceiptImport")
            {
                _Title = "Receipt Request Import";
            }
            else if (OptionType == "braddonpart21795")
            {
                _Title = "Market Rate Details";
            }
            else
            {
                _Title = "Change Delivery Request Status";
            }
            return _Title;
        }
        #region IBaseControl Members

        /// <summary>
        /// No control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        #endregion
        /// <summary>
        /// Detaches every handler this control attached, aborts each service client still held, and
        /// nulls the named elements and state, so the control cannot be used after this call.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (oUpload != null)
            {
                oUpload.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                oUpload.UploadError -= new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
                oUpload = null;
            }
            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.ChangeDeliveryStatusCompleted -= new EventHandler<FenraTo.DayToDayProxy.ChangeDeliveryStatusCompletedEventArgs>(_DayToDayProxy_ChangeDeliveryStatusCompleted);
                _DayToDayProxy.ImportUpdateCompleted -= new EventHandler<FenraTo.DayToDayProxy.ImportUpdateCompletedEventArgs>(_DayToDayProxy_ImportUpdateCompleted);
                _DayToDayProxy.Abort();
                _DayToDayProxy = null;
            }
            if (_UtilityProxy != null)
            {
                _UtilityProxy.getMarketRateCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getMarketRateCompletedEventArgs>(_UtilityProxy_getMarketRateCompleted);
                _UtilityProxy.Abort();
                _UtilityProxy = null;
            }
            if (_MasterProxy != null)
            {
                _MasterProxy.GetcompanylisttblCompleted -= new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(_MasterProxy_GetcompanylisttblCompleted);
                _MasterProxy.Abort();
                _MasterProxy = null;
            }
            if (frmSearch != null)
            {
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch = null;
            }
            if (_Companylist != null)
            {
                _Companylist.Clear();
                _Companylist = null;
            }
            dgvRequest.Columns.Clear();
            dgvRequest.ItemsSource = null;
            dgvRequest = null;
            vwRequest = null;
            ctxtScripCode = null;
            myActCtrl = null;
            dtxtEndDate = dtxtStartDate = null;
            lytgSelectionCriteria = null;
            OptionType = null;
            _Title = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
