/*
 * Collects filters for a client-wise finance and demat confirmation statement and sends them to
 * report services. The result can go to a ZIP file, a digital export, on-screen preview tabs or
 * server-side PDF generation with live progress. The constructor fills the combos and starts an
 * asynchronous exchange load, and the navigation bar's Ok, Import, Info and Save delegates are the
 * entry points after that. GetData checks the account inputs, fills the two shared filter objects
 * objFinFilterCriteria and objFinancialGridFilter, and starts one service call chosen by the
 * output type; its completion handler later reads those same objects. A search window lets the
 * user pick clients by letter, either as a name range or as a comma list of client codes.
 * IsReadOnlyControls keeps the enabled state of the inputs in line with the output type and the
 * selection checkboxes.
 */
using System;
using System.Linq;
using System.ServiceModel;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using DevExpress.XtraPrinting;
using AppControls;
using System.Windows.Input;
using FenraTo.MISReportProxy;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.CustomControl;
using System.IO;
using System.Data;
using DevExpress.DocumentServices.ServiceModel.Client;
using Microsoft.Win32;
using System.Globalization;
using System.Text;
using TalteTra;
using MISReport = FenraTo.MISReportProxy.MISReportsServiceClient;
using ActionControl = AppControls.ActionControl;
using OptionHistory = FenraTo.AddonProxy.AddonServiceClient;
using DevExpress.Xpf.Layout.Core;
using Model;
using System.Reflection;
using System.ComponentModel.Design;
using Xceed.Wpf.Toolkit;
using System.Windows.Interactivity;
using System.Windows.Markup;
using System.Xaml;
using tblld = Model.tblld;
namespace FenraTo.MainReport
{
    public partial class FinanceDematConfirmation : BaseControl, IBaseControl
    {
        #region Declaration
        /// <summary>
        /// Uploader for the saved layout, created fresh by each CommandSave; its handlers are
        /// detached in the upload callbacks and again in Dispose.
        /// </summary>
        Uploader objUploader;
        // Object Declaration
        private List<EmailLogGrid> _mlist;
        /// <summary>
        /// Rows of the export status grid during PDF generation; filled from the client list and
        /// then updated in place by the progress callback as each client's PDF is reported.
        /// </summary>
        private List<EmailLogGrid> mlist
        {
            get { return _mlist; }
            set { _mlist = value; }
        }
        /// <summary>
        /// Used for the exchange load at construction and replaced by a new client when Digital
        /// output runs; Dispose detaches both completion handlers from whichever instance is
        /// current.
        /// </summary>
        MainReportsServiceClient loWebSrv = null;
        QuanevoDataServiceClient mClient = null;
        MyServiceClient _ReportProxy = null;
        MainReportsServiceClient objMainReport = null;
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        OptionHistory mOptionHistory = null;
        MISReportsServiceClient _MISReportProxy = null;
        FileDetailsFinStatement objFileDetailsFinStatement = null;
        /// <summary>
        /// Set only by FloatingWindow_Loaded. Ok and the checkbox and combo handlers do nothing
        /// while it is false, so the programmatic changes made in the constructor do not trigger
        /// ClearControls.
        /// </summary>
        private bool _IsPageLoaded = false;
        string _grdString = string.Empty;
        string lcPreviousUDS = string.Empty;
        string tcMainstring = string.Empty;
        string tcSubString = string.Empty;
        /// <summary>
        /// The demat preview handler builds a preview tab only while this flag is false.
        /// </summary>
        bool pdf = false;
        /// <summary>
        /// Default folder shown in the file name box as "Location" for Digital output, and sent as
        /// DatFilePath when PDF output is chosen.
        /// </summary>
        string DigDownLocation = @"d:\ldoutput\";
        /// <summary>
        /// The order of these entries fixes the indexes used below: index 2 is "Window Preview".
        /// Output handling also compares Str1 and DisplayText by exact text, so renaming an entry
        /// changes which branch runs.
        /// </summary>
        List<tblld> lstSlctOutput = new List<tblld>();
        /// <summary>
        /// This first instance is replaced each time LoadUDSWindow opens the search, and event
        /// handlers are attached only to the new instance.
        /// </summary>
        LDSearchWindow lo_UdsWnd = new LDSearchWindow();
        List<GetNamingConvention> loNamingConvention = new List<GetNamingConvention>();
        /// <summary>
        /// One-property row type for the naming convention combo, which binds to it by the property
        /// name string, so renaming the property breaks ValueMember and DisplayMember.
        /// </summary>
        public class GetNamingConvention
        {
            public string NAMINGCONVENTION { get; set; }
        }

        /// <summary>
        /// Reader over the file chosen by ImportClick; it is closed there once all codes are read.
        /// </summary>
        StreamReader loFinDematClient = null;
        List<GetStockDataCriteria> loStockDataCriteria = null;
        /// <summary>
        /// One-property row type for the stock data combo, bound by the property name string in the
        /// same way.
        /// </summary>
        public class GetStockDataCriteria
        {
            public string STOCKDATACRITERIA { get; set; }
        }
        /// <summary>
        /// Both filter objects are rebuilt on each GetData run, or created lazily by the search
        /// window's radio handler. Completion handlers and the preview parameters read them later,
        /// so they must be filled before those callbacks run.
        /// </summary>
        FinanceFilterCriteria objFinFilterCriteria = null;
        FinancialGridFilter objFinancialGridFilter = null;
        /// <summary>
        /// Pipe-delimited column specs that UDSGridColumnGenerator fills in parallel and passes to
        /// SearchBox.Generate.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        /// <summary>
        /// Save dialog shared by PrintData and the Digital completion handler; each use creates a
        /// new one.
        /// </summary>
        SaveFileDialog objSFD = null;
        DXTabItem tabItem = null;
        private SearchBox _SearchGrid = null;
        /// <summary>
        /// Rows for the shortcut key help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        #endregion
        /// <summary>
        /// Rows for the selection criteria combo. Their texts are what GetData and the preview look
        /// for with Contains.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null;

        #region Constructor
        /// <summary>
        /// The order of calls matters. The navigation delegates and shortcut list are wired first,
        /// then the combos are filled and given default selections, then the control states are
        /// set, and the exchange list is requested last.
        /// </summary>
        public FinanceDematConfirmation()
        {
            InitializeComponent();
            // Makes navCrud the action bar the base control works with, so its Ok, Import, Info
            // and Save buttons reach the delegates set in ButtonFuncCall.
            _CurrActionControl = navCrud;
            ShortCutBind();
            ButtonFuncCall();            
            objFileDetailsFinStatement = new FileDetailsFinStatement();
            // Switching between Range and UDS clears the inputs once the page is loaded.
            chkRangeUDS.SelectedIndexChangedHandler += chkRangeUDS_SelectedIndexChangedHandler;
            // Stock Data Criteria
            loStockDataCriteria = new List<GetStockDataCriteria>();
            loStockDataCriteria.Add(new GetStockDataCriteria { STOCKDATACRITERIA = "Inward" });
            loStockDataCriteria.Add(new GetStockDataCriteria { STOCKDATACRITERIA = "Outward" });
            loStockDataCriteria.Add(new GetStockDataCriteria { STOCKDATACRITERIA = "Both" });
            ccboStocksDataCriteria.ItemsSource = loStockDataCriteria;
            ccboStocksDataCriteria.ValueMember = "STOCKDATACRITERIA";
            ccboStocksDataCriteria.DisplayMember = "STOCKDATACRITERIA";
            // Index 2 selects "Both".
            ccboStocksDataCriteria.SelectedIndex = 2;
            // NAMING CONVENTION
            loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "Ft" });
            loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "NseIt" });
            loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "Others" });
            ccboNamingConvention.ValueMember = "NAMINGCONVENTION";
            ccboNamingConvention.DisplayMember = "NAMINGCONVENTION";
            ccboNamingConvention.ItemsSource = loNamingConvention;
            // Index 0 selects "Ft".
            ccboNamingConvention.SelectedIndex = 0;
            lstSlctOutput.Add(new tblld { Str1 = "Printer" });
            lstSlctOutput.Add(new tblld { Str1 = "File" });
            lstSlctOutput.Add(new tblld { Str1 = "Window Preview" });
            lstSlctOutput.Add(new tblld { Str1 = "Digital" });
            lstSlctOutput.Add(new tblld { Str1 = "Email" });
            lstSlctOutput.Add(new tblld { Str1 = "PDF" });
            ccboSendOutput.ItemsSource = lstSlctOutput;
            ccboSendOutput.DisplayMember = "Str1";
            ccboSendOutput.ValueMember = "Str1";
            // Index 2 selects "Window Preview" as the default output.
            ccboSendOutput.SelectedIndex = 2;
            // Company start and end dates are stored as dd/MM/yyyy text; ParseExact throws a
            // FormatException if either string is in another form.
            dtpFromDate.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtpToDate.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Run before the page is loaded, with Window Preview selected. The "Printing" argument
            // takes the first branch, so the dates become editable while the file name box is
            // disabled. Entire Accounts ends up checked and Alphabetical Selection checked and
            // disabled, which leaves the Range/UDS inputs disabled.
            IsReadOnlyControls(true, "Printing");
            // Assigned again after IsReadOnlyControls, so the default stays on Window Preview.
            ccboSendOutput.SelectedIndex = 2;
            // Fills the selection criteria combo and preselects two entries before any handler
            // reads its text.
            FillCombo();
            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.GetFinanceDematConfDetailsCompleted += new EventHandler<GetFinanceDematConfDetailsCompletedEventArgs>(loWebSrv_GetFinanceDematConfDetailsCompleted);
            // Asynchronous; the completion handler fills and selects the exchange combo.
            loWebSrv.GetFinanceDematConfDetailsAsync();
        }
        #endregion
        #region Web Series
        /// <summary>
        /// Fills the exchange combo from the first container of the compressed result.
        /// </summary>
        void loWebSrv_GetFinanceDematConfDetailsCompleted(object sender, GetFinanceDematConfDetailsCompletedEventArgs e)
        {
            // Detached on the first callback so the combo is filled once.
            loWebSrv.GetFinanceDematConfDetailsCompleted -= new EventHandler<GetFinanceDematConfDetailsCompletedEventArgs>(loWebSrv_GetFinanceDematConfDetailsCompleted);
            List<ListContainer> lstContainer = null;
            IsLoading = false;
            // Both DeCompressor helpers return false on failure, and the handler stops there,
            // leaving the exchange combo empty.
            if (!DeCompressor.ErrorHandle(e.Error)) return;
            if (!DeCompressor.Execute(e.Result, e.Error, out lstContainer)) return;
            // GetExchangeMasters     
            ccboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(lstContainer[0].ListItem);
            ccboExchange.DisplayMember = "CODE";
            ccboExchange.ValueMember = "CODE";
            // All exchanges are selected by default, so ccboExchange.Text lists every code and the
            // exchange filter in GetData is non-blank.
            ccboExchange.SelectAllItems();
            // BeginInvoke queues the focus call to run after this handler returns.
            Dispatcher.BeginInvoke(() =>
            {
                ccboSendOutput.Focus();
            });
        }

        /// <summary>
        /// Connects the navigation bar's delegates to this screen. Each lambda returns true
        /// whatever the called method does.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.OkFunc = () =>
            {
                BasicButtons_OkClick();
                return true;
            };
            navCrud.ImportFunc = () =>
            {
                ImportClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud.SaveFunc = CommandSave;
        }
        #endregion
        #region Save Method

        /// <summary>
        /// Saves the current settings as a layout. Six ASCII entries are stored in a fixed order
        /// (criteria, stock data, special message, naming convention, day span, exchange), which
        /// makes position the only key. The list and its wrapper are serialized, compressed and
        /// uploaded, and upload completion triggers the server-side save.
        /// </summary>
        bool CommandSave()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Records the button use under option code 1635 without waiting for the reply.
            mOptionHistory.OptionHistoryAsync("Main Reports", "Finance + Demat Confirmation - Save Settings Click", 1635);
            LayoutSC fileSC = new LayoutSC();
            fileSC.cSoftwaretype = "AS";
            fileSC.gcUserName = ((App)Application.Current).gcUserid;
            fileSC.NReportCode = 2;
            fileSC.LayoutName = "FinDemat";
            fileSC.Status = "S";
            var LayoutData = new List<ListContainer>();
            // Stores only the number of days between the dates plus a pipe. For example, a span of
            // 364 days gives "364|".
            string theParams = string.Format("{0}|", (dtpToDate.DateTime - dtpFromDate.DateTime).Days);
            LayoutData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ccboSelectionCriteria.Text) });
            LayoutData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ccboStocksDataCriteria.Text) });
            LayoutData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ctxtSpecialMessage.Text) });
            LayoutData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ccboNamingConvention.Text) });
            LayoutData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(theParams) });
            // A checked Entire Exchange stores "0|". Otherwise "1|" is followed by the exchange
            // text, for example "1|NSE".
            LayoutData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes((chkEntireExchange.IsChecked == true) ? "0|" : "1|" + ccboExchange.Text) });
            fileSC.LayoutStream = ServerSerialization.Client.Serialize(LayoutData);
            byte[] stream = ServerSerialization.Client.Serialize(fileSC);
            // The compressed bytes are what gets uploaded; the server is expected to read this
            // format back.
            var ZippedStream = DeCompressor.GetCompressedByteArray(stream);
            var random = new Random();
            // Upload name is a random number from 1 to 999999 followed by the UTC time of day with
            // ':' and '.' removed. For example, 4521 at 10:15:30.1234567 gives
            // "45211015301234567.txt".
            string filename = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            objUploader = new Uploader(filename, ZippedStream);
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
            return true;
        }

        /// <summary>
        /// Shows the upload error and detaches only this handler; the completion handler stays
        /// attached.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
        }

        /// <summary>
        /// Acts only when the item state's text is "Uploaded". The completion handler is detached
        /// only after that success, and other states are ignored.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
                // Passes the uploaded file name so the server can read the layout back from the
                // upload.
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }

        /// <summary>
        /// Detaches from the sender and shows the server's result text when no error was reported.
        /// </summary>
        void loSvc1_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            MISReportsServiceClient client = (MISReportsServiceClient)sender;
            if (client != null) client.SaveLayoutGridCompleted -= loSvc1_SaveLayoutGridCompleted;
            client = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                AppControls.MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        /// <summary>
        /// Imports client codes from a text file with one code per line. Reading stops at end of
        /// file or at the first blank line. For example, the lines "A1" and " B2 " become "A1,B2".
        /// The screen is then switched to UDS mode with that list.
        /// </summary>
        private void ImportClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Main Reports", "Finance + Demat Confirmation - Import UDS File Click", 1635);
            string CCLIENTCODE = string.Empty;
            string Filepath = "";
            OpenFileDialog myDialog = new OpenFileDialog();
            myDialog.Multiselect = false;
            myDialog.Filter = ("All files (*.*)|*.*");
            if (myDialog.ShowDialog() == true)
            {
                Filepath = myDialog.FileName.Trim();

                #region Options
                // The reader is kept in a field and closed once the loop ends.
                loFinDematClient = new StreamReader(myDialog.OpenFile());
                StreamReader objStreamReader = loFinDematClient;
                var n = objStreamReader.ReadLine();
                // An empty file leaves every input unchanged.
                if (n == null) return;
                do
                {
                    CCLIENTCODE = CCLIENTCODE + n.Trim() + ",";
                    n = objStreamReader.ReadLine();
                } while (n != null && !string.IsNullOrWhiteSpace(n));
                #endregion
                objStreamReader.Close();
                objStreamReader = null;
                // Drops the trailing comma the loop adds: "A1,B2," becomes "A1,B2".
                CCLIENTCODE = CCLIENTCODE.Substring(0, CCLIENTCODE.Trim().Length - 1);
                // Unchecking Entire Accounts raises its Unchecked handler, which clears
                // txtUdsSelection once the page is loaded. For that reason the imported list is
                // written last.
                chkEntireAc.IsChecked = false;
                chkRangeUDS.IsCheckedRangeUDS = true;
                chkRangeUDS.SelectedItem = "UDS";
                txtUdsSelection.IsEnabled = true;
                txtUdsSelection.Text = CCLIENTCODE;
            }
        }
        #endregion
        /// <summary>
        /// Shows the shortcut panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #region Method GetData
        /// <summary>
        /// Ok is ignored until the Loaded event has fired.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if (_IsPageLoaded)
            {
                GetData();
            }
        }
        /// <summary>
        /// Doubles each single quote so a value can sit inside a quoted SQL literal: O'NEIL becomes
        /// O''NEIL. Null is returned as null.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
        /// <summary>
        /// Checks the account inputs and dates, then fills objFinancialGridFilter and
        /// objFinFilterCriteria from the screen. It starts one asynchronous request by output type:
        /// File goes to getClientListDOS, Window Preview to GetFinanceDematReport, Digital to
        /// Financedigitalclifilter, and PDF to getClientFDInformation followed by the report
        /// request. Validation failures show a message and return before IsLoading is set.
        /// </summary>
        private void GetData()
        {
            // With neither Entire Accounts nor Alphabetical Selection checked, a client code range
            // is required.
            if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == false)
            {
                if (string.IsNullOrWhiteSpace(txtFrom.Text.Trim()))
                {
                    MessageHelper.Show("Account From Code cannot be Left Empty." + Environment.NewLine);
                    return;
                }
                if (string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                {
                    MessageHelper.Show("Account To Code cannot be Left Empty." + Environment.NewLine);
                    return;
                }
                // String comparison, not numeric. "A100" is less than "A20" because '1' sorts
                // before '2', so To "A100" with From "A20" is rejected.
                int ResultCode = (txtTo.Text.Trim().CompareTo(txtFrom.Text.Trim()));
                if (ResultCode < 0)
                {
                    MessageHelper.Show("Account To Code cannot be Less than the Account From Code");
                    return;
                }
            }
            // Alphabetical UDS mode needs a non-empty comma list of codes.
            if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "UDS")
            {
                if (string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                {
                    MessageHelper.Show("UDS Selection Range cannot be Left Empty");
                    return;
                }
            }
            // Alphabetical Range mode needs both account names, with To not sorting before From.
            if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range")
            {               
                if (string.IsNullOrWhiteSpace(txtFromName.Text.Trim()))
                {
                    MessageHelper.Show("Account Name From cannot be Left Empty." + Environment.NewLine);
                    return;
                }
                if (string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                {
                    MessageHelper.Show("Account Name To cannot be Left Empty." + Environment.NewLine);
                    return;
                }
                int ResultCode = (txtToName.Text.Trim().CompareTo(txtFromName.Text.Trim()));
                if (ResultCode < 0)
                {
                    MessageHelper.Show("Account Name To cannot be Less than the Account Name From");
                    return;
                }
            }
            // A reversed date range only shows a message; nothing is sent.
            if (Convert.ToDateTime(dtpToDate.EditValue) < Convert.ToDateTime(dtpFromDate.EditValue))
            {
                MessageHelper.Show("End Date cannot be Less than Start Date");
            }
            else
            {
                IsLoading = true;
                DateTime StartDate = dtpFromDate.DateTime;
                DateTime EndDate = dtpToDate.DateTime;
                // Each flag is 1 when its criterion text appears anywhere in the combo's text of
                // selected items.
                int ExcludeSubBrokerFlag = ccboSelectionCriteria.Text.Contains("Exclude Sub-Broker") ? 1 : 0;
                int IncludeBeneficiary = ccboSelectionCriteria.Text.Contains("Include Beneficiary Details") ? 1 : 0;
                int ExcludeEConfirmation = ccboSelectionCriteria.Text.Contains("Exclude E-Confirmation") ? 1 : 0;
                int ConfirmationStatement = (ccboSelectionCriteria.Text.Contains("Confirmation Statement")) ? 1 : 0;
                int Include_Margin = ccboSelectionCriteria.Text.Contains("Merge Margin A/c") ? 1 : 0;
                // Inverted: 1, meaning active clients only, unless "Include InActive Clients" is
                // selected.
                int Only_ActiveClient = ccboSelectionCriteria.Text.Contains("Include InActive Clients") ? 0 : 1;                
                int Single_Line_Narr = ccboSelectionCriteria.Text.Contains("Single Line Narration") ? 1 : 0;
                int PrintClientWithoutTrans = ccboSelectionCriteria.Text.Contains("Print Accounts Without Transactions") ? 1 : 0;
                string NamingConvention = ccboNamingConvention.Text;
                string DataCriteria = ccboStocksDataCriteria.Text;

                objFinFilterCriteria = new FinanceFilterCriteria();
                objFinancialGridFilter = new FinancialGridFilter();
                // 13 when "Merge Margin A/c" is selected, otherwise 3.
                objFinancialGridFilter.AngleSelection = (Include_Margin == 1) ? 13 : 3;
                objFinancialGridFilter.BranchCode = " ";
                objFinancialGridFilter.DataSessionID = 0;

                objFinancialGridFilter.StartDate = dtpFromDate.DateTime;
                objFinancialGridFilter.EndDate = dtpToDate.DateTime;
                objFinancialGridFilter.IgnoreFirmNumber = 0;
                objFinancialGridFilter.IgnoreStartDate = 0;
                objFinancialGridFilter.IgnoreExchange = 0;
                objFinancialGridFilter.ExchangeName = ccboExchange.Text;
                // Set to 1 whenever any exchange text is present, which is the default because all
                // exchanges start selected.
                objFinancialGridFilter.PerticularExchange = string.IsNullOrWhiteSpace(objFinancialGridFilter.ExchangeName) ? 0 : 1;
                objFinancialGridFilter.PerticularBranch = 0;
                objFinancialGridFilter.FIBSACCT = "";
                objFinancialGridFilter.FirmCodes = CurrentCompany.Firmnumber;
                objFinancialGridFilter.OnlyClient = 0;
                objFinancialGridFilter.OOWNCODE = "";
                objFinancialGridFilter.SortingBy = null;
                // The filter fragments built below into strSub use Oracle SQL syntax and the
                // Ldfibs table columns.
                objFinancialGridFilter.strBackEnd = "Oracle";
                objFinancialGridFilter.strDbFalias = " ";
                objFinancialGridFilter.strMain = "";
                objFinancialGridFilter.strSub = "";
                objFinancialGridFilter.SendOuput = ccboSendOutput.Text;
                objFinancialGridFilter.tnFinanceDematDos = 1;
                objFinancialGridFilter.tnOnlyactiveclients = Only_ActiveClient;
                // 2 when "Exclude E-Confirmation" is selected, otherwise 0.
                objFinancialGridFilter.tnEconfirmFlag = ccboSelectionCriteria.Text.Contains("Exclude E-Confirmation") ? 2 : 0;
                string tempstring = string.Empty;
                // strSub takes the last filter that applies. A UDS list is set first, a name range
                // replaces it, and a code range replaces it too. A code range with '%' is appended
                // as a LIKE instead.
                if (txtUdsSelection.Text.Trim() != string.Empty)
                {
                    string[] ary = txtUdsSelection.Text.Split(',');
                    // Lists longer than 1000 codes are split so that each IN list has at most 1000
                    // values, which is the most an Oracle IN list accepts. The lists are then
                    // joined with OR inside one bracket.
                    if (ary.Count() > 1000)
                    {
                        // For example, 2500 codes give 2500/1000+1 = 3 slots holding 1000, 1000
                        // and 500 codes. With exactly 2000 codes the third slot stays null.
                        int NoofBreaks = ary.Count() / 1000 + 1;
                        string[] CutString = new string[NoofBreaks];
                        string ss = "";
                        int n = 0;
                        int k = 0;
                        for (int i = 0; i < ary.Count(); i++)
                        {
                            ss = ss + "'" + EscapeSqlValue(ary[i]) + "',";
                            // n counts 0 to 999 within a chunk, so the 1000th code closes the
                            // chunk and the trailing comma is cut.
                            if (n == 999)
                            {
                                CutString[k] = ss.Substring(0, ss.Length - 1);
                                ss = "";
                                n = 0;
                                k++;
                            }
                            else
                                n = n + 1;
                        }
                        // Stores the last partial chunk, if any codes are left after the final
                        // full one.
                        if (!string.IsNullOrWhiteSpace(ss))
                            CutString[k] = ss.Substring(0, ss.Length - 1);

                        // Gives " and (Ldfibs.Oowncode in (c1) or Ldfibs.Oowncode in (c2) ... )".
                        // Null or blank slots, such as the unused third slot in the 2000-code
                        // case, are skipped.
                        for (int i = 0; i < CutString.Count(); i++)
                        {
                            if (i == 0)
                                tempstring = tempstring + " and (Ldfibs.Oowncode in (" + CutString[i] + ") ";
                            else if (!string.IsNullOrWhiteSpace(CutString[i]))
                                tempstring = tempstring + " or Ldfibs.Oowncode in (" + CutString[i] + ") ";
                        }
                        tempstring += ")";
                    }
                    else
                    {
                        // Quotes each code in place: "A1,B2" becomes " and Ldfibs.Oowncode in
                        // ('A1','B2') ".
                        tempstring = " and Ldfibs.Oowncode in ('" + EscapeSqlValue(txtUdsSelection.Text).Replace(",", "','") + "') ";
                    }
                    objFinancialGridFilter.strSub = tempstring;
                }
                // The non-short-circuit & still needs both names to be non-empty.
                if (txtFromName.Text.Trim() != string.Empty & txtToName.Text.Trim() != string.Empty)
                {
                    tempstring = " and Ldfibs.Fibsacct >= '" + EscapeSqlValue(txtFromName.Text) + "' and Ldfibs.Fibsacct <= '" + EscapeSqlValue(txtToName.Text) + "'";
                    objFinancialGridFilter.strSub = tempstring;
                }
                if (txtFrom.Text.Trim() != string.Empty & txtTo.Text.Trim() != string.Empty)
                {
                    // A '%' in From switches to a LIKE on From alone and ignores To. For example,
                    // "AB%" appends " and Ldfibs.Oowncode like 'AB%' " to any UDS or name filter
                    // already in tempstring.
                    if (txtFrom.Text.Contains('%'))
                    {
                        tempstring += string.Format(" and Ldfibs.Oowncode like '{0}' ", EscapeSqlValue(txtFrom.Text));
                        objFinancialGridFilter.strSub = tempstring;
                    }
                    else
                    {
                        // An inclusive code range that replaces any earlier UDS or name filter.
                        tempstring = " and Ldfibs.Oowncode >= '" + EscapeSqlValue(txtFrom.Text) + "' and Ldfibs.Oowncode <= '" + EscapeSqlValue(txtTo.Text) + "'";
                        objFinancialGridFilter.strSub = tempstring;
                    }
                }
                objFinFilterCriteria.SendOutPutTo = ccboSendOutput.Text;
                objFinFilterCriteria.AngleSelectionClient = 2;
                objFinFilterCriteria.BranchCode = null;
                objFinFilterCriteria.Criteria = null;
                objFinFilterCriteria.EnableBranch = true;
                objFinFilterCriteria.EnableClient = false;
                objFinFilterCriteria.EnableExchange = false;
                objFinFilterCriteria.EnableGroup = false;
                objFinFilterCriteria.EnableOperation = false;
                objFinFilterCriteria.EnableProduct = false;
                objFinFilterCriteria.EnableSegment = false;
                objFinFilterCriteria.EndCode = null;
                objFinFilterCriteria.StartDate = dtpFromDate.DateTime;
                objFinFilterCriteria.EndDate = dtpToDate.DateTime;
                objFinFilterCriteria.EntireAccounts = chkEntireAc.IsChecked == true ? 1 : 0;
                objFinFilterCriteria.EntireAlphabeticalSelect = chkAlphSlctn.IsChecked == true ? 1 : 0;
                objFinFilterCriteria.EntireBranch = 0;
                // Inverted relative to the checkbox: 0 when Entire Exchange is checked, 1 when it
                // is not.
                objFinFilterCriteria.EntireExchange = chkEntireExchange.IsChecked == true ? 0 : 1; ;
                // Any ';' separators in the exchange text become commas, so "BSE;NSE" is sent as
                // "BSE,NSE".
                objFinFilterCriteria.ExchangeName = ccboExchange.Text.Trim().Replace(";", ",");
                objFinFilterCriteria.tnParticularExchange = string.IsNullOrWhiteSpace(objFinFilterCriteria.ExchangeName) ? 0 : 1;
                objFinFilterCriteria.EntireOperation = 1;
                objFinFilterCriteria.EntireRange = 0;
                objFinFilterCriteria.EntireSegment = 1;
                objFinFilterCriteria.ExcludeEConfirmation = ExcludeEConfirmation;
                objFinFilterCriteria.FamilySelection = 0;
                objFinFilterCriteria.FinConfirmation = ConfirmationStatement;
                objFinFilterCriteria.FirmCodes = CurrentCompany.Firmnumber;
                objFinFilterCriteria.GroupName = null;
                objFinFilterCriteria.GroupSelection = 0;
                objFinFilterCriteria.IgnoreFirmNumber = 0;
                objFinFilterCriteria.IncludeMargin = Include_Margin;
                objFinFilterCriteria.OnlyClient = 0;
                objFinFilterCriteria.OperationName = "A";
                objFinFilterCriteria.OrderBy = 1;
                // Overwritten by the criteria flag further down, so the value sent is
                // PrintClientWithoutTrans.
                objFinFilterCriteria.PrintWithoutTxn = 0;
                objFinFilterCriteria.ProductCode = 0;
                objFinFilterCriteria.ProductName = null;
                objFinFilterCriteria.ProductSelection = 0;
                objFinFilterCriteria.QueryFilterCriteria = 0;
                objFinFilterCriteria.SebiNumber = null;
                objFinFilterCriteria.SegmentName = "Cash";
                objFinFilterCriteria.SingleLineNarr = Single_Line_Narr;
                objFinFilterCriteria.PrintWithoutTxn = PrintClientWithoutTrans;
                objFinFilterCriteria.SortingBy = "Client Name";
                objFinFilterCriteria.SplMsg = null;
                objFinFilterCriteria.StartCode = null;
                objFinFilterCriteria.DataCriteria = DataCriteria;
                objFinFilterCriteria.IncludeBeneficiary = IncludeBeneficiary;
                objFinFilterCriteria.FDEntireExchange = chkEntireExchange.IsChecked == true ? 0 : 1;
                // Reads CODE from the combo's SelectedItem, so an exchange must be selected when
                // Ok is pressed.
                objFinFilterCriteria.FDExchange = (ccboExchange.SelectedItem as getExchangemaster).CODE.Replace(";", ",");
                objFinFilterCriteria.ConfirmStatement = ConfirmationStatement;
                // Printer maps to 0, File to 1, Window Preview to 2 and "Dos Preview" to 3.
                // Digital, Email and PDF fall back to 0, and the PDF branch later sets 2.
                objFinFilterCriteria.FileType = ((ccboSendOutput.DisplayText == "Printer") ? 0 : (ccboSendOutput.DisplayText == "File") ? 1 : (ccboSendOutput.DisplayText == "Window Preview") ? 2 : (ccboSendOutput.DisplayText == "Dos Preview") ? 3 : 0);
                // Convert.ToInt16 throws on empty or non-numeric text; ClearControls resets the
                // box to "1".
                objFinFilterCriteria.NoOfCopies = Convert.ToInt16(ntxtNoOfCopies.Text);
                objFinFilterCriteria.FileName = ctxtFileName.Text;
                objFinFilterCriteria.FromName = txtFrom.Text;
                objFinFilterCriteria.ToName = txtTo.Text;
                objFinFilterCriteria.ClientNameFrom = "";
                objFinFilterCriteria.ClientNameTo = "";
                // Quoted list form of the UDS text: "A1,B2" becomes "'A1','B2'", and an empty box
                // gives "''".
                objFinFilterCriteria.UDSString = "'" + EscapeSqlValue(txtUdsSelection.Text).Replace(",", "','") + "'";
                objFinFilterCriteria.redAlpha = chkAlphSlctn.IsChecked == true ? 1 : 0;
                objFinFilterCriteria.RangeSelected = chkRangeUDS.SelectedItem == "Range" ? 1 : 0;
                objFinFilterCriteria.UDSSelected = chkRangeUDS.SelectedItem == "UDS" ? 1 : 0;
                objFinFilterCriteria.EntAcc = chkEntireAc.IsChecked == true ? 1 : 0;
                objFinFilterCriteria.AlphaSel = chkAlphSlctn.IsChecked == true ? 1 : 0;
                objFinFilterCriteria.PdfOnly = false;
                objFinFilterCriteria.NamingConvention = NamingConvention;
                // For Digital this holds the Location text, which defaults to DigDownLocation.
                objFinFilterCriteria.DatFilePath = ctxtFileName.Text;
                // File output asks the server for a zipped client file and hands it to PrintData
                // on completion.
                if (ccboSendOutput.DisplayText == "File")
                {
                    objFileDetailsFinStatement.FileName = "FINANCE";
                    objFileDetailsFinStatement.NoOfCopies = 1;
                    objFileDetailsFinStatement.PageSkip = 1;
                    // OOWNCODE was set to "" above, so SelectedClient is 0 on this path.
                    if (!string.IsNullOrWhiteSpace(objFinancialGridFilter.OOWNCODE))
                    {
                        objFileDetailsFinStatement.SelectedClient = 1;
                    }
                    else
                    {
                        objFileDetailsFinStatement.SelectedClient = 0;
                    }
                    objFinFilterCriteria.PageSkipPerClient = 0;
                    objFinFilterCriteria.SebiNumber = " ";
                    objFinFilterCriteria.tcFileType = "FILE";
                    objMainReport = ServiceFactory.CreateMainReportsClient();
                    objMainReport.getClientListDOSCompleted += new EventHandler<getClientListDOSCompletedEventArgs>(objMainReport_getClientListDOSCompleted);
                    // The first argument is 86 when E-Confirmation is excluded, otherwise 18. The
                    // client filter goes in both as strSub and inside the grid filter.
                    objMainReport.getClientListDOSAsync((objFinFilterCriteria.ExcludeEConfirmation == 1 ? 86 : 18), objFinancialGridFilter.strSub, objFileDetailsFinStatement, objFinancialGridFilter, objFinFilterCriteria);
                    // IsLoading stays true until the completion handler clears it.
                    return;
                }
                else if (ccboSendOutput.DisplayText == "Window Preview")
                {
                    // Window Preview asks for report file names, and each name becomes one preview
                    // tab.
                    _ReportProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportProxy.GetFinanceDematReportCompleted += new EventHandler<GetFinanceDematReportCompletedEventArgs>(_ReportProxy_GetFinanceDematReportCompleted);
                    _ReportProxy.GetFinanceDematReportAsync(objFinFilterCriteria, objFinancialGridFilter);
                    return;
                }
                else if (ccboSendOutput.DisplayText == "Digital")
                {
                    IsLoading = true;
                    int status = 2;//1=File 2=Digital 0 = Window preview
                    loWebSrv = ServiceFactory.CreateMainReportsClient();
                    loWebSrv.FinancedigitalclifilterCompleted += new EventHandler<FinancedigitalclifilterCompletedEventArgs>(loWebSrv_FinancedigitalclifilterCompleted);
                    // The Digital request passes the client filter, dates, naming convention,
                    // margin, without-transactions and active-client flags, and the location path.
                    loWebSrv.FinancedigitalclifilterAsync(objFinancialGridFilter.strSub, 0, objFinFilterCriteria.StartDate, objFinFilterCriteria.EndDate, objFinFilterCriteria.OnlyClient, status, "", objFinFilterCriteria.NamingConvention, objFinFilterCriteria.IncludeMargin, objFinFilterCriteria.PrintWithoutTxn, Only_ActiveClient, objFinFilterCriteria.DatFilePath);
                }
                else if (ccboSendOutput.DisplayText == "PDF")
                {
                    // PDF output overrides the path and file type before either request is sent.
                    objFinFilterCriteria.DatFilePath = DigDownLocation;
                    objFinFilterCriteria.FileType = 2;
                    // Dates are re-read from the display text, which Helper.year4Dig is expected
                    // to turn into dd/MM/yyyy; any other form makes ParseExact throw.
                    DateTime StartDate1 = DateTime.ParseExact(Helper.year4Dig(dtpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime StartDate2 = DateTime.ParseExact(Helper.year4Dig(dtpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    MainReportsServiceClient proxy = ServiceFactory.CreateMainReportsClient();
                    // A chained flow. On success the client rows are stored in mlist, the tab
                    // control moves to index 1, and the status grid and its timer are started. The
                    // report request is then sent with the PDF completion handler.
                    proxy.getClientFDInformationCompleted += new EventHandler<getClientFDInformationCompletedEventArgs>((src, ex) =>
                    {
                        List<EmailLogGrid> clientdetails = null;
                        IsLoading = false;
                        if (!(DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out clientdetails, false))) return;
                        mlist = clientdetails;
                        tbCntlMain.SelectedIndex = 1;
                        DuplexExpStatus.IntializeGrid(clientdetails);
                        DuplexExpStatus.IntializeValue();
                        DuplexExpStatus.myFlipper.StartTimer();
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.GetFinanceDematReportCompleted += new EventHandler<GetFinanceDematReportCompletedEventArgs>(_ReportProxy_GetFinanceDematPDFCompleted);
                        _ReportProxy.GetFinanceDematReportAsync(objFinFilterCriteria, objFinancialGridFilter);
                    });
                    // tempstring holds the last client filter built above and is empty when no
                    // code, name or UDS input was given. The extra literal restricts clients to
                    // codes whose first two characters are "In".
                    proxy.getClientFDInformationAsync(tempstring, 1, StartDate1, StartDate2, 0, 2, objFinFilterCriteria.tnParticularExchange, objFinFilterCriteria.ExchangeName, "  and Substr(Ldfibs.Code,1,2)='In' ", objFinFilterCriteria.PrintWithoutTxn, objFinancialGridFilter.tnEconfirmFlag, objFinancialGridFilter.tnOnlyactiveclients);
                }
            }
        }
        #endregion
        /// <summary>
        /// strSub is cleared before the error check, so it is emptied even when the request failed.
        /// </summary>
        void objMainReport_getClientListDOSCompleted(object sender, getClientListDOSCompletedEventArgs e)
        {
            objMainReport.getClientListDOSCompleted -= new EventHandler<getClientListDOSCompletedEventArgs>(objMainReport_getClientListDOSCompleted);
            IsLoading = false;

            objFinancialGridFilter.strSub = string.Empty;
            if (!DeCompressor.ErrorHandle(e.Error)) return;
            PrintData(e.Result.ZipStream, e.Result.ZipName);
        }
        #region Send Output
        /// <summary>
        /// Acts only when the output text is "File" in any case. After a Yes answer and a chosen
        /// path it writes the server's ZIP bytes, and it can then open the archive.
        /// </summary>
        void PrintData(byte[] zipStream, string zipFileName)
        {
            if (ccboSendOutput.Text.ToUpperInvariant() == "FILE")
            {
                var result = MessageHelper.Show("Do you want to create File?", "Confirmation", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    // Configure save file dialog box
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";
                    // Defaults the save name to the file name box plus ".zip", for example
                    // "FDCONF.zip".
                    objSFD.FileName = ctxtFileName.Text + ".zip";
                    objSFD.FilterIndex = 1;
                    if (objSFD.ShowDialog() == true)
                    {
                        // Save document 
                        var lo_Writer = new BinaryWriter(objSFD.OpenFile());
                        lo_Writer.Write(zipStream);
                        lo_Writer.Close();
                        var llm = MessageHelper.Show("File Saved Successfully", "Saved Completed", MsgBoxBtnType.Ok);
                        // Opens the saved archive only when the confirmation returns Ok.
                        if (llm == ErrorWindow.Result.Ok) DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
                // Runs whether or not a file was saved, as long as the output is File.
                navCrud.EnableButton(AppControls.ButtonType.BtnImport, true);
            }
        }
        #endregion
        /// <summary>
        /// Digital completion saves the returned ZIP under the server's suggested name after
        /// confirmation, then offers to open it. Dialog or write failures are shown, and anything
        /// else is logged.
        /// </summary>
        void loWebSrv_FinancedigitalclifilterCompleted(object sender, FinancedigitalclifilterCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var ZippedStream = e.Result.ZipStream;
                    ErrorWindow.Result iAnswer1 = MessageHelper.Show("PDF File Generated Sucessfully. Click OK to Save Dat Files.", "PDF Export Completed", MsgBoxBtnType.Yes);
                    if (iAnswer1 == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            // Configure save file dialog box
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.zip";
                            objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                            objSFD.FileName = e.Result.ZipName;
                            objSFD.FilterIndex = 1;
                            if (objSFD.ShowDialog() == true)
                            {
                                // Save document 
                                var lo_Writer = new BinaryWriter(objSFD.OpenFile());
                                lo_Writer.Write(ZippedStream);
                                lo_Writer.Close();
                                var iAnswer2 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                if (iAnswer2 == ErrorWindow.Result.Ok) DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                        catch (Exception ex) { MessageHelper.Show(ex.Message, "Error"); }
                    }
                }
            }
            catch (Exception ex) { IsLoading = false; LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Progress from the static ServiceFactory event. For each reported client, every mlist row
        /// whose trimmed code equals the trimmed ClientID gets that client's status, error, file
        /// name and location, so "A1 " matches row "A1". The whole list is then pushed to the
        /// status grid.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            var _ReportStatus = e.ReportStatusn;
            List<ReportStatus> progress = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatus.ClientDetails);
            foreach (var item in progress)
            {
                mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y)
                    .ToList().ForEach(Z =>
                    {
                        Z.CSENDSTATUS = item.Status;
                        Z.ErrorDescription = item.ErrorDescription;
                        Z.FILENAME = item.FileName;
                        Z.FILELOCATION = item.FileLocation;
                    });

                DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");

            }
        }

        /// <summary>
        /// Clears loading and reports any error; per-client progress arrives only through the
        /// static event.
        /// </summary>
        void proxy_GetFinanceDematReportPDFCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);

        }
        /// <summary>
        /// Second step of the PDF flow. With report outputs in hand, it starts server-side PDF
        /// generation through the duplex client and listens for progress.
        /// </summary>
        void _ReportProxy_GetFinanceDematPDFCompleted(object sender, GetFinanceDematReportCompletedEventArgs e)
        {
            _ReportProxy.GetFinanceDematReportCompleted -= new EventHandler<GetFinanceDematReportCompletedEventArgs>(_ReportProxy_GetFinanceDematPDFCompleted);
            IsLoading = false;
            if (e.Error != null)
            {
                // An error whose text contains "No Details Exist" puts the screen back on tab 0
                // and stops the status timer. ErrorHandle below still reports the error and
                // returns.
                if (e.Error.ToString().Contains("No Details Exist"))
                {
                    List<EmailLogGrid> clientdetails = null;
                    tbCntlMain.SelectedIndex = 0;
                    DuplexExpStatus.IntializeGrid(clientdetails);
                    DuplexExpStatus.IntializeValue();
                    DuplexExpStatus.myFlipper.StopTimer();
                }
            }
            if (!DeCompressor.ErrorHandle(e.Error)) return;
            // The output types and file names are stored on the grid filter so that the duplex PDF
            // request receives them.
            objFinancialGridFilter.lstpOutPutLst = new List<String>();
            objFinancialGridFilter.lstpOutPutLst = e.p_OutputType;
            objFinancialGridFilter.lstList = new List<String>();
            objFinancialGridFilter.lstList = e.Result;
            _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
            _ReportProgressDuplexProxy.GetFinanceDematReportPDFCompleted += new EventHandler<AsyncCompletedEventArgs>(proxy_GetFinanceDematReportPDFCompleted);
            _ReportProgressDuplexProxy.GetFinanceDematReportPDFAsync(objFinFilterCriteria, objFinancialGridFilter);


            // A static event, so the subscription outlives this call. It is removed when
            // DuplexExpStatus raises PDFCompleted, or in Dispose.
            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            DuplexExpStatus.PDFCompleted += (s1, e1) =>
            {
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressDuplexProxy_PdfGeneratedCountReceived;
            };
        }
        #region Window Preview
        /// <summary>
        /// Builds one preview tab per file name in the result, numbered from 1: three files give
        /// tabs ending "-1", "-2" and "-3". Parameter names must match those of the server report.
        /// p_OutputType[0] is the file, [1] the beneficiary flag and [2] the exchange SEBI number.
        /// </summary>
        void _ReportProxy_GetFinanceDematReportCompleted(object sender, GetFinanceDematReportCompletedEventArgs e)
        {
            _ReportProxy.GetFinanceDematReportCompleted -= new EventHandler<GetFinanceDematReportCompletedEventArgs>(_ReportProxy_GetFinanceDematReportCompleted);
            IsLoading = false;
            if (!DeCompressor.ErrorHandle(e.Error)) return;
            var counter = 0;
            foreach (var filename in e.Result)
            {
                ReportPreviewModel preview = new ReportPreviewModel()
                {
                    ReportName = "LDMain.Web.Reports.RptFinancePlusDemat",
                    ServiceClientFactory = ReportServiceFactory.Instance
                };
                counter++;
                preview.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                preview.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                preview.Parameters["tdfromdate"].Value = objFinFilterCriteria.StartDate;
                preview.Parameters["tdtodate"].Value = objFinFilterCriteria.EndDate;
                preview.Parameters["tcProduct"].Value = "All Product";
                preview.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                preview.Parameters["ExchangeSebiNo"].Value = e.p_OutputType[2];
                // Heading text in the form "From : <start> To <end> For the Financial Year
                // <year>", with dd/MM/yyyy dates taken from the filter object.
                preview.Parameters["tcFromDate"].Value = "From : " + objFinFilterCriteria.StartDate.ToString("dd/MM/yyyy") + " To " + objFinFilterCriteria.EndDate.ToString("dd/MM/yyyy") + " For the Financial Year " + CurrentCompany.FinancialYear.Trim();
                preview.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                preview.Parameters["tcFileName"].Value = filename;
                // Both filter objects are serialized and sent as Base64 text, so the report can
                // rebuild the same filters.
                var strfinGFilter = Serialization.Server.Serialize(objFinancialGridFilter);
                preview.Parameters["strFinanceGridFilter"].Value = Convert.ToBase64String(strfinGFilter);
                var strFinFcriteria = Serialization.Server.Serialize(objFinFilterCriteria);
                preview.Parameters["strFinanceFilterCriteria"].Value = Convert.ToBase64String(strFinFcriteria);

                preview.Parameters["tcbexchange"].Value = "";
                preview.Parameters["tcbexchange"].Visible = false;
                preview.Parameters["tlrundate"].Value = true;
                preview.Parameters["tlrundate"].Visible = false;
                preview.Parameters["tlruntime"].Value = true;
                preview.Parameters["tlruntime"].Visible = false;
                // Only the exact lowercase string "true" turns the beneficiary section on.
                preview.Parameters["IsBenHolding"].Value = (e.p_OutputType[1] == "true");
                preview.Parameters["IsBenHolding"].Visible = false;
                preview.Parameters["moFile"].Value = e.p_OutputType[0];
                preview.Parameters["moFile"].Visible = false;
                // Read from the current combo text, not from objFinFilterCriteria.
                preview.Parameters["tlFinConfirmation"].Value = (ccboSelectionCriteria.Text.Contains("Confirmation Statement") ? 1 : 0) != 0;
                preview.Parameters["tlShowDemat"].Value = true;
                preview.Parameters["tlShowDemat"].Visible = false;
                preview.Parameters["tcCompanyPANNO"].Value = CurrentCompany.PANNumber;
                preview.Parameters["tcCompanyPANNO"].Visible = false;
                preview.Parameters["tcSendOuput"].Visible = false;
                preview.Parameters["tcSendOuput"].Value = ccboSendOutput.Text;

                preview.AutoShowParametersPanel = false;
                DocumentPreview docPreview = new DocumentPreview();
                docPreview.Model = preview;
                // The document is created before the tab is added and selected.
                preview.CreateDocument();
                tabItem = new DXTabItem();
                tabItem.Tag = counter.ToString();
                tabItem.AllowHide = DevExpress.Utils.DefaultBoolean.False;
                tabItem.Content = docPreview;
                tabItem.Header = "Finance+Demat Confirmation -" + counter;
                tbCntlMain.Items.Add(tabItem);
                tbCntlMain.SelectedItem = tabItem;
            }
        }


        /// <summary>
        /// Builds a single demat confirmation preview from the returned file, unless the pdf flag
        /// is set. Failures are logged.
        /// </summary>
        void _ReportProxy_getWindowRptdemattransCompleted(object sender, FenraTo.ReportDataProxy.getWindowRptdemattransCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _ReportProxy.getWindowRptdemattransCompleted -= new EventHandler<FenraTo.ReportDataProxy.getWindowRptdemattransCompletedEventArgs>(_ReportProxy_getWindowRptdemattransCompleted);
                if (!DeCompressor.ErrorHandle(e.Error)) return;
                if (!pdf)
                {
                    // An empty file entry means no data: a message is shown and no tab is added.
                    if (string.IsNullOrEmpty(e.p_OutputType[0])) { MessageHelper.Show("No Data Found", "No Data"); return; }
                    ReportPreviewModel preview = new ReportPreviewModel()
                    {
                        ReportName = "LDMain.Web.Reports.DematConf",
                        ServiceClientFactory = ReportServiceFactory.Instance
                    };
                    // Fixed at 1, so this tab's header always ends in "-1".
                    int counter = 1;
                    preview.Parameters["tcbexchange"].Value = "";
                    preview.Parameters["tcbexchange"].Visible = false;
                    preview.Parameters["tlrundate"].Value = true;
                    preview.Parameters["tlrundate"].Visible = false;
                    preview.Parameters["tlruntime"].Value = true;
                    preview.Parameters["tlruntime"].Visible = false;
                    preview.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                    preview.Parameters["tcTelnofen"].Visible = false;
                    preview.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                    preview.Parameters["tcfinanceyear"].Visible = false;
                    preview.Parameters["tdFromdate"].Value = dtpFromDate.DateTime;
                    preview.Parameters["tdFromdate"].Visible = false;
                    preview.Parameters["tdTodate"].Value = dtpToDate.DateTime;
                    preview.Parameters["tdTodate"].Visible = false;
                    preview.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + ", " + CurrentCompany.address2;
                    preview.Parameters["tcCompanyAddress"].Visible = false;
                    preview.Parameters["ExchangeSebiNo"].Value = e.p_OutputType[2];
                    preview.Parameters["ExchangeSebiNo"].Visible = false;
                    preview.Parameters["IsBenHolding"].Value = (e.p_OutputType[1] == "true");
                    preview.Parameters["IsBenHolding"].Visible = false;
                    preview.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                    preview.Parameters["tcCINNo"].Visible = false;
                    preview.Parameters["tnShowAuthorizedSignatory"].Value = "";
                    preview.Parameters["tnShowAuthorizedSignatory"].Visible = false;
                    preview.Parameters["tcBlackColour"].Value = "N";
                    preview.Parameters["tcBlackColour"].Visible = false;
                    preview.Parameters["moFile"].Value = e.p_OutputType[0];
                    preview.Parameters["moFile"].Visible = false;
                    DocumentPreview docPreview = new DocumentPreview();
                    docPreview.Model = preview;
                    preview.CreateDocument();
                    tabItem = new DXTabItem();
                    tabItem.Tag = counter.ToString();
                    tabItem.AllowHide = DevExpress.Utils.DefaultBoolean.False;
                    tabItem.Content = docPreview;
                    tabItem.Header = "Finance+Demat Confirmation -" + counter;
                    tbCntlMain.Items.Add(tabItem);
                    tbCntlMain.SelectedItem = tabItem;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself, clears loading and checks and decompresses the result; nothing else is
        /// done with the data.
        /// </summary>
        void mClient_demattransactionCompletedCompleted(object sender, demattransactionCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.demattransactionCompleted -= new EventHandler<demattransactionCompletedEventArgs>(mClient_demattransactionCompletedCompleted);
                List<ListContainer> lstContainer = new List<ListContainer>();
                if (!DeCompressor.ErrorHandle(e.Error)) return;
                if (!DeCompressor.Execute(e.Result, out lstContainer)) return;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Fills the eight selection criteria. GetData and the preview match these exact texts with
        /// Contains, so changing any text changes which flag it sets. Entries 1 and 3, "Include
        /// Beneficiary Details" and "Confirmation Statement", start selected.
        /// </summary>
        private void FillCombo()
        {
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Exclude Sub-Broker" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Include Beneficiary Details" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Exclude E-Confirmation" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Confirmation Statement" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Merge Margin A/c" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Include InActive Clients" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Single Line Narration" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Accounts Without Transactions" });
            ccboSelectionCriteria.DisplayMember = "Criteria";
            ccboSelectionCriteria.ValueMember = "Criteria";
            ccboSelectionCriteria.ItemsSource = SelCri;
            ccboSelectionCriteria.SelectedItems.Add(SelCri[1]);
            ccboSelectionCriteria.SelectedItems.Add(SelCri[3]);
        }
        #region UDS
        /// <summary>
        /// Keeps the current UDS text before LoadUDSWindow clears the box.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            lcPreviousUDS = txtUdsSelection.Text.Trim();
            LoadUDSWindow("UDS");
        }

        /// <summary>
        /// Handles a finished search. In Range mode the selected row fills the From name, or the To
        /// name once From is set. In UDS mode the ticked client codes are appended to the comma
        /// list. Then the window is hidden. Exceptions are logged.
        /// </summary>
        void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        // The first pick fills From. A later pick fills To unless it sorts before
                        // From, in which case a message is shown and To is cleared.
                        getClientlisttable ds = lo_UdsWnd.GridControl.SelectedItem as getClientlisttable;
                        if (txtFromName.Text == string.Empty)
                        {
                            txtFromName.Text = ds.FIBSACCT;
                        }
                        else if (txtFromName.Text != null)
                        {
                            // Culture-aware comparison: with From "SHAH", a pick of "MEHTA" sorts
                            // lower and is rejected.
                            if ((System.String.Compare(txtFromName.Text, ds.FIBSACCT)) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                txtToName.Text = string.Empty;
                            }
                            else
                            {
                                txtToName.Text = ds.FIBSACCT;
                            }
                        }
                    }
                    else if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        string lcfinalSelection = "";
                        // Flattens the selected-item lists stored per key in molSelectedItems into
                        // one client list.
                        System.Collections.Generic.IList<getClientlisttable> lstClient = new List<getClientlisttable>();
                        for (short i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, object> item = lo_UdsWnd.molSelectedItems.ElementAt(i);
                            foreach (var client in item.Value as System.Collections.Generic.IList<object>)
                            {
                                lstClient.Add(client as getClientlisttable);
                            }
                        }
                        foreach (var ds in lstClient)
                        {
                            // Only rows whose NSelect is ticked are taken.
                            if (ds.NSelect == true)
                            {
                                lcfinalSelection = lcfinalSelection + ds.OOWNCODE + ",";
                            }
                        }
                        // Appends with one comma separator: existing "A1" plus picks B2 and C3
                        // gives "A1,B2,C3", and existing "A1," gives the same result.
                        if (lcfinalSelection.Length > 0)
                        {
                            if (txtUdsSelection.Text == string.Empty)
                            {
                                txtUdsSelection.Text = lcfinalSelection.Substring(0, lcfinalSelection.Length - 1);
                            }
                            else
                            {
                                if (txtUdsSelection.Text.EndsWith(","))
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + lcfinalSelection.Substring(0, lcfinalSelection.Length - 1);
                                }
                                else
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + "," + lcfinalSelection.Substring(0, lcfinalSelection.Length - 1);
                                }
                            }
                        }
                    }
                    lo_UdsWnd.Hide();
                    completedWork = false;
                    // Detached here because LoadUDSWindow creates a new window and attaches fresh
                    // handlers on the next open.
                    lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// After load, switching between Range and UDS re-applies the control states and clears the
        /// inputs.
        /// </summary>
        private void chkRangeUDS_SelectedIndexChangedHandler(object SelectedOption)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }
        /// <summary>
        /// Loads the client list for the clicked letter button. It builds an Oracle filter on the
        /// account name, then fetches matching clients between the chosen dates into the search
        /// grid. "Refresh" and "Confirm" do nothing here.
        /// </summary>
        private void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            // Creates the filter objects when GetData has not run yet, setting only the fields the
            // request below reads.
            if (objFinFilterCriteria == null)
            {
                objFinFilterCriteria = new FinanceFilterCriteria();
                objFinFilterCriteria.ExchangeName = ccboExchange.Text.Trim().Replace(";", ",");
                objFinFilterCriteria.tnParticularExchange = string.IsNullOrWhiteSpace(objFinFilterCriteria.ExchangeName) ? 0 : 1;
            }
            if (objFinancialGridFilter == null)
            {
                objFinancialGridFilter = new FinancialGridFilter();
                // 1 when "Exclude E-Confirmation" is selected, otherwise 2.
                objFinancialGridFilter.tnEconfirmFlag = ccboSelectionCriteria.Text.Contains("Exclude E-Confirmation") ? 1 : 2;
            }
            tcMainstring = string.Empty;
            UDSGridColumnGenerator();
            tcSubString = string.Empty;
            lo_UdsWnd.DataContext = null;
            var rb = (System.Windows.Controls.ContentControl)sender;
            var Str = rb.Content.ToString();
            if (Str != "Refresh" && Str != "Confirm")
            {
                // Oracle treats a Substr start of 0 as 1, so these filters match the same first
                // two characters "In" as the PDF path. "0-9" keeps names whose first character is
                // outside 'A' to 'Z' (codes 65 to 90), which includes digits and lowercase
                // letters. A letter such as "B" gives like 'B%'.
                if (Str == "All")
                    tcMainstring = " And Substr(Ldfibs.Code,0,2) = 'In' ";
                else if (Str == "0-9")
                    tcMainstring = " And (ascii(substr(Ldfibs.Fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.Fibsacct, 1,1)) > 90) and Substr(Ldfibs.Code,0,2) = 'In' ";
                else
                    tcMainstring = tcMainstring + "And Ldfibs.Fibsacct like '" + EscapeSqlValue(Str.Trim()) + "%' and Substr(Ldfibs.Code,0,2) = 'In' ";
                DateTime StartDate1 = DateTime.ParseExact(Helper.year4Dig(dtpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime StartDate2 = DateTime.ParseExact(Helper.year4Dig(dtpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lo_UdsWnd.GridControl.ShowLoadingPanel = true;                
                MainReportsServiceClient proxy = ServiceFactory.CreateMainReportsClient();
                proxy.getClientPrintInformationCompleted += new EventHandler<getClientPrintInformationCompletedEventArgs>((src, ex) =>
                {
                    List<ListContainer> oClientDetailsstream = null;
                    // The grid is filled only when both the error check and the decompression
                    // succeed; otherwise the loading panel stays visible.
                    if (!(DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out oClientDetailsstream))) return;
                    {
                        UDSGridColumnGenerator();
                        lo_UdsWnd.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(oClientDetailsstream[0].ListItem);
                        lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                    }
                });
                // PrintWithoutTxn and tnOnlyactiveclients come from the last GetData run, or are
                // defaults on lazily created objects.
                proxy.getClientPrintInformationAsync(tcMainstring, 1, StartDate1, StartDate2, 0, 2, objFinFilterCriteria.tnParticularExchange, objFinFilterCriteria.ExchangeName, objFinFilterCriteria.PrintWithoutTxn, objFinancialGridFilter.tnEconfirmFlag, objFinancialGridFilter.tnOnlyactiveclients);
            }
        }

        /// <summary>
        /// Closing only hides the window; LoadUDSWindow replaces it on the next open.
        /// </summary>
        private void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Hide();
        }

        /// <summary>
        /// Opens a new modal search window. "From" also clears both name fields. Every call clears
        /// the UDS list, OOWNCODE is set as the column that identifies selected rows, and the
        /// columns are generated for the current Range or UDS mode.
        /// </summary>
        private void LoadUDSWindow(string vButtonName)
        {
            if (vButtonName == "From")
            {
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
            }
            else if (vButtonName == "UDS")
            {
            }
            txtUdsSelection.Text = string.Empty;
            lo_UdsWnd = new LDSearchWindow();
            txtUdsSelection.Text = string.Empty;
            lo_UdsWnd.msUniqueColumn = "OOWNCODE";
            lo_UdsWnd.molSelectedItems = new Dictionary<string, object>();
            lo_UdsWnd.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            lo_UdsWnd.Closed += new EventHandler(lo_UdsWnd_Closed);
            lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
            UDSGridColumnGenerator();
            lo_UdsWnd.ShowDialog();
        }

        /// <summary>
        /// Builds the search grid columns for the current mode from parallel pipe-delimited strings
        /// whose segments must line up by position. UDS has 8 columns, with a leading "Select"
        /// column bound to NSelect, and Range has 7. In any other mode the previous strings are
        /// reused. Errors are logged.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                _SearchGrid = new SearchBox();
                _SearchGrid.GridView.ShowGroupPanel = false;
                if (chkRangeUDS.SelectedItem == "UDS")
                {
                    lo_UdsWnd.Title = "UDS Search Window";
                    lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family";
                    lnColumnWidth = "70|90|300|100|100|100|100|100";
                    lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|CFAMILYCODE|CSUBCODE|CSUBFAMILY";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N";
                    lcDataType = "K|C|C|C|C|C|C|C";
                }
                if (chkRangeUDS.SelectedItem == "Range")
                {
                    lo_UdsWnd.Title = "Range Search Window";
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family";
                    lnColumnWidth = "90|300|100|100|100|100|100";
                    lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|CFAMILYCODE|CSUBCODE|CSUBFAMILY";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N";
                    lcDataType = "C|C|C|C|C|C|C";
                }
                _SearchGrid.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, lo_UdsWnd.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Event Controls
        /// <summary>
        /// The page counts as loaded from here on, which enables the gated handlers.
        /// </summary>
        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            _IsPageLoaded = true;
        }
        /// <summary>
        /// Space opens the combo's popup; the next three handlers do the same for their combos.
        /// </summary>
        private void ccboSendOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        private void ccboOutputFormat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        private void ccboNamingConvention_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        private void ccboExchangeSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// After load, Printer takes the "Printing" path, Digital the "Digital" path (the file name
        /// box becomes a Location preset to DigDownLocation), and other outputs the default path.
        /// Errors are logged.
        /// </summary>
        private void ccboSendOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_IsPageLoaded)
                {
                    if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer")
                        IsReadOnlyControls(true, "Printing");
                    else if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Digital")
                        IsReadOnlyControls(true, "Digital");
                    else
                        IsReadOnlyControls(false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkEntireAc_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }

        private void chkEntireAc_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
                chkAlphSlctn.Focus();
            }
        }

        private void chkAlphSlctn_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }

        private void chkAlphSlctn_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }

        /// <summary>
        /// Sets which inputs are enabled from the output type and the selection checkboxes, then
        /// sets which account fields are usable. With Printer, Entire Accounts is forced on and
        /// locked, which forces Alphabetical Selection on and locked, leaving txtFrom and txtTo
        /// read-only and the Range/UDS inputs disabled.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {
                // Taken when the output is Printer or the caller passes "Printing". The
                // non-short-circuit | evaluates both sides.
                if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer" | vControlName == "Printing")
                {
                    ctxtFileName.IsEnabled = (((ccboSendOutput.SelectedItem as tblld).Str1 == "Digital" | (ccboSendOutput.SelectedItem as tblld).Str1 == "Window Preview") ? false : true);
                    ntxtNoOfCopies.IsEnabled = ((ccboSendOutput.SelectedItem as tblld).Str1 == "Digital" ? false : true);
                    lytFileName.Label = "File Name";
                    chkPageSkip.IsEnabled = true;
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;
                    chkAlphSlctn.IsEnabled = true;
                    // These combos and the message box are disabled here and enabled again at the
                    // end of this branch, so the later assignments decide their final state.
                    ccboNamingConvention.IsEnabled = false;
                    ccboStocksDataCriteria.IsEnabled = false;
                    ccboSelectionCriteria.IsEnabled = false;
                    ccboSendOutput.IsReadOnly = false;
                    ccboSendOutput.IsEnabled = true;
                    ctxtSpecialMessage.IsEnabled = false;
                    {
                        // Dates are editable in this branch only for Window Preview.
                        var EnB = (((ccboSendOutput.SelectedItem as tblld).Str1 == "Window Preview") ? true : false);
                        dtpToDate.IsEnabled = (((ccboSendOutput.SelectedItem as tblld).Str1 == "Window Preview") ? true : false);
                        dtpFromDate.IsEnabled = EnB;
                    }
                    chkEntireExchange.IsEnabled = true;
                    // The exchange combo is usable only while Entire Exchange is unchecked.
                    ccboExchange.IsEnabled = (chkEntireExchange.IsChecked == false ? true : false);
                    ccboSelectionCriteria.IsEnabled = true;
                    ccboStocksDataCriteria.IsEnabled = true;
                    ccboNamingConvention.IsEnabled = true;
                    ctxtSpecialMessage.IsEnabled = true;
                }
                else
                {
                    ccboSelectionCriteria.IsEnabled = true;
                    dtpFromDate.IsEnabled = true;
                    dtpToDate.IsEnabled = true;
                    ccboStocksDataCriteria.IsEnabled = true;
                    ccboNamingConvention.IsEnabled = true;
                    ctxtSpecialMessage.IsEnabled = true;
                }
                // Printer always locks Entire Accounts on; any other output unlocks it without
                // changing its checked state.
                if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer")
                {
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;

                }
                else
                {
                    chkEntireAc.IsEnabled = true;
                }
                // Entire Accounts implies Alphabetical Selection and hides the Range/UDS choice.
                if (chkEntireAc.IsChecked ?? false)
                {
                    chkAlphSlctn.IsChecked = true;
                    chkAlphSlctn.IsEnabled = false;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                }
                else
                {
                    chkAlphSlctn.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = true;
                    chkAlphSlctn.Focus();
                }
                // Alphabetical Selection makes the code range read-only. The Range/UDS choice
                // opens only when Entire Accounts is off; without it, the code range is edited
                // instead.
                if (chkAlphSlctn.IsChecked ?? false)
                {
                    txtFrom.IsReadOnly = true;
                    txtTo.IsReadOnly = true;
                    if (chkEntireAc.IsChecked ?? false)
                        chkRangeUDS.IsEnabledRangeUDS = false;
                    else
                    {
                        chkRangeUDS.IsEnabledRangeUDS = true;
                        chkRangeUDS.Focus();
                    }

                }
                else
                {
                    txtFrom.IsReadOnly = false;
                    txtTo.IsReadOnly = false;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                    txtFrom.Focus();
                }
                // With the Range/UDS choice disabled, all three selection boxes are disabled.
                // Otherwise UDS enables only the code list and Range enables only the two names.
                if (chkRangeUDS.IsEnabledRangeUDS == false)
                {
                    txtUdsSelection.IsEnabled = false;
                    txtFromName.IsEnabled = false;
                    txtToName.IsEnabled = false;
                }
                else
                {
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        txtUdsSelection.IsEnabled = true;
                        txtFromName.IsEnabled = false;
                        txtToName.IsEnabled = false;
                    }
                    else
                    {
                        txtUdsSelection.IsEnabled = false;
                        txtFromName.IsEnabled = true;
                        txtToName.IsEnabled = true;
                    }
                }
                // Digital turns the file name box into a Location field preset to DigDownLocation.
                if (vControlName == "Digital")
                {
                    ctxtFileName.IsEnabled = true;
                    lytFileName.Label = "Location";
                    ctxtFileName.Text = DigDownLocation;
                }
                if (vControlName == "Digital")
                {
                    ctxtFileName.IsEnabled = true;
                    lytFileName.Label = "Location";
                    ctxtFileName.Text = DigDownLocation;
                }
                // Window Preview and Printer disable the file name box; File enables it. Other
                // outputs keep the state set above.
                if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Window Preview" | (ccboSendOutput.SelectedItem as tblld).Str1 == "Printer")
                {
                    ctxtFileName.IsEnabled = false;
                }
                else if ((ccboSendOutput.SelectedItem as tblld).Str1 == "File")
                {
                    ctxtFileName.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Empties the account inputs and resets copies to 1, page skip on, stock data "Both" and
        /// naming "Ft". Errors are logged.
        /// </summary>
        public void ClearControls(bool IsPrinting = false)
        {
            try
            {
                txtFrom.Text = string.Empty;
                txtFrom.Text = string.Empty;
                txtTo.Text = string.Empty;
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
                txtUdsSelection.Text = string.Empty;
                ntxtNoOfCopies.Text = "1";
                chkPageSkip.IsChecked = true;
                ccboStocksDataCriteria.SelectedIndex = 2;
                ccboNamingConvention.SelectedIndex = 0;
                // Dates are reset only when the To date is empty: From becomes yesterday and To
                // becomes now.
                if (dtpToDate.Text == string.Empty)
                {
                    dtpFromDate.DateTime = System.DateTime.Today.AddDays(-1);
                    dtpToDate.DateTime = System.DateTime.Now;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// For File output an empty file name defaults to "FDCONF".
        /// </summary>
        private void ctxtFileName_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ccboSendOutput.DisplayText == "File" & ctxtFileName.Text.Trim() == string.Empty)
            {
                ctxtFileName.Text = "FDCONF";
            }
        }
        #endregion

        /// <summary>
        /// Opening from the From button also clears both name fields.
        /// </summary>
        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("From");
        }

        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("To");
        }

        /// <summary>
        /// The exchange combo is disabled while Entire Exchange is checked and enabled when it is
        /// unchecked.
        /// </summary>
        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExchange.IsChecked == true)
            {
                ccboExchange.IsEnabled = false;
            }
        }

        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExchange.IsChecked == false)
            {
                ccboExchange.IsEnabled = true;
            }
        }

        /// <summary>
        /// Moves focus from Alphabetical Selection to the Range/UDS choice when it is checked.
        /// </summary>
        private void chkAlphSlctn_LostFocus(object sender, RoutedEventArgs e)
        {
            if (chkAlphSlctn.IsChecked == true)
            {
                chkRangeUDS.Focus();
            }
        }
        /// <summary>
        /// Space opens the popup of the UDS list box.
        /// </summary>
        private void txtMailBody_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (txtUdsSelection).ShowPopup();
            }
        }

        #region IBase Controls

        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Client Wise Demat and Finance Confirmation Statement";
        }

        /// <summary>
        /// The send output combo takes focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ccboSendOutput; }
        }
        #endregion
        #region IDisposable

        /// <summary>
        /// Aborts each open service client and detaches its handlers, removes the control handlers,
        /// and nulls the fields and named elements so the screen does not hold on to them.
        /// </summary>
        public void Dispose()
        {
            if (objMainReport != null)
            {
                objMainReport.Abort();
                objMainReport.getClientListDOSCompleted -= objMainReport_getClientListDOSCompleted;
                objMainReport = null;
            }
            if (_ReportProxy != null)
            {
                _ReportProxy.Abort();
                _ReportProxy.GetFinanceDematReportCompleted -= _ReportProxy_GetFinanceDematReportCompleted;
                _ReportProxy.GetFinanceDematReportCompleted -= _ReportProxy_GetFinanceDematPDFCompleted;
                _ReportProxy = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.GetFinanceDematConfDetailsCompleted -= loWebSrv_GetFinanceDematConfDetailsCompleted;
                loWebSrv.FinancedigitalclifilterCompleted -= loWebSrv_FinancedigitalclifilterCompleted;
                loWebSrv = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.GetFinanceDematReportPDFCompleted -= proxy_GetFinanceDematReportPDFCompleted;
                // ServiceFactory's progress event is static, so detaching here stops it from
                // keeping this screen alive.
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                _ReportProgressDuplexProxy = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }
            if (lo_UdsWnd != null)
            {
                lo_UdsWnd.RadioButtonChecked -= lo_UdsWnd_RadioButtonChecked;
                lo_UdsWnd.SearchDone -= lo_UdsWnd_SearchDone;
                lo_UdsWnd.Closed -= lo_UdsWnd_Closed;
                lo_UdsWnd = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (chkAlphSlctn != null)
            {
                chkAlphSlctn.LostFocus -= chkAlphSlctn_LostFocus;
                chkAlphSlctn.Checked -= chkAlphSlctn_Checked;
                chkAlphSlctn.Unchecked -= chkAlphSlctn_Unchecked;
                // Handlers are removed before the reference is cleared, and the same pattern
                // follows for the other controls.
                chkAlphSlctn = null;
            }
            this.Loaded -= new RoutedEventHandler(FloatingWindow_Loaded);
            _IsPageLoaded = false;
            _contentLoaded = false;
            _grdString = null;
            _IsPageLoaded = false;
            btnFromName = null;
            btnOkStatus = null;
            btnToName = null;
            if (ccboSendOutput != null)
            {
                ccboSendOutput.KeyDown -= ccboSendOutput_KeyDown;
                ccboSendOutput.SelectedIndexChanged -= ccboSendOutput_SelectedIndexChanged;
                ccboSendOutput = null;
            }
            ccboExchange = null;
            if (ccboNamingConvention != null)
            {
                ccboNamingConvention.KeyDown -= ccboNamingConvention_KeyDown;
                ccboNamingConvention = null;
            }
            ccboSelectionCriteria = null;
            if (ccboStocksDataCriteria != null)
            {
                ccboStocksDataCriteria.KeyDown -= ccboOutputFormat_KeyDown;
                ccboStocksDataCriteria = null;
            }
            if (chkEntireAc != null)
            {
                chkEntireAc.Checked -= chkEntireAc_Checked;
                chkEntireAc.Unchecked -= chkEntireAc_Unchecked;
                chkEntireAc = null;
            }
            if (chkEntireExchange != null)
            {
                chkEntireExchange.Checked -= chkEntireExchange_Checked;
                chkEntireExchange.Unchecked -= chkEntireExchange_Unchecked;
                chkEntireExchange = null;
            }
            if (chkRangeUDS != null)
            {
                chkRangeUDS.SelectedIndexChangedHandler -= chkRangeUDS_SelectedIndexChangedHandler;
                chkRangeUDS = null;
            }
            chkPageSkip = null;
            ClCode = null;
            ClStatus = null;
            CltName = null;
            if (ctxtFileName != null)
            {
                ctxtFileName.LostFocus -= ctxtFileName_LostFocus;
                ctxtFileName = null;
            }
            _SearchGrid = null;
            ctxtSpecialMessage = null;
            DigDownLocation = null;
            dtpFromDate = null;
            dtpToDate = null;
            DuplexExpStatus = null;
            grConEmailStatus = null;
            grVwEmailStatus = null;
            LayoutRoot = null;
            lblExchange = null;
            lcPreviousUDS = null;
            lstSlctOutput = null;
            lyoutEmailStautus = null;
            lytAlphSlctn = null;
            lytEntireAc = null;
            lytFileName = null;
            lytFrom = null;
            lytFromName = null;
            lytGrpMain = null;
            lytGrpTop = null;
            lytRangeUDS = null;
            lytRepSlctn = null;
            lytTo = null;
            lytToName = null;
            lytUdsRange = null;
            mClient = null;
            mlist = null;
            navCrud = null;
            ntxtNoOfCopies = null;
            objFinancialGridFilter = null;
            objFinFilterCriteria = null;
            objFileDetailsFinStatement = null;
            pdf = false;
            prgrBarPrint = null;
            tbCntlMain = null;
            tbExportStatus = null;
            tbItmPage = null;
            tcMainstring = null;
            tcSubString = null;
            txtFrom = null;
            txtFromName = null;
            txtTo = null;
            txtToName = null;
            txtUdsSelection = null;
            wndEmailStatus = null;

            _CurrCRUDControl = null;

            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            lstShortcutInfo = null;
            // Clears all the string fields in one chained assignment.
            lcPreviousUDS = tcSubString = tcMainstring = _grdString = lcFieldHeader = lcFieldName = lnColumnWidth = lcDataType = lcColumnVisible = lcColumnSummary = null;
            SelCri = null;
            objSFD = null;
            loNamingConvention = null;
            loStockDataCriteria = null;
            tabItem = null;
        }
        #endregion
        #region Combobox Event

        /// <summary>
        /// Keeps the popup closed while the combo is read-only.
        /// </summary>
        private void ccboBox_PopupOpened(object sender, RoutedEventArgs e)
        {
            if ((sender as ComboBoxEdit).IsReadOnly) (sender as ComboBoxEdit).IsPopupOpen = false;
            else (sender as ComboBoxEdit).IsPopupOpen = true;
        }
        /// <summary>
        /// Space toggles a ComboBoxEdit's popup: it closes an open popup and opens a closed one.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control ObjControl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (ObjControl is ComboBoxEdit)
                {
                    var a = (ComboBoxEdit)ObjControl;
                    if (a.IsPopupOpen) a.ClosePopup(); else a.ShowPopup();
                }
                if (ObjControl is LookUpEditBase)
                {
                    var a = (LookUpEditBase)ObjControl;
                    if (a.IsPopupOpen) a.ShowPopup(); else a.ClosePopup();
                }
            }
        }
        #endregion
        #region Status Grid
        private void btnOkStatus_Click(object sender, RoutedEventArgs e)
        {

        }
        #endregion
        #region ShortCut
        /// <summary>
        /// Lists the Ok (Alt + O) and Import (Alt + I) shortcuts in the help grid that InfoClick
        /// shows.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok To Proceed" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Client Code" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

    }
}
