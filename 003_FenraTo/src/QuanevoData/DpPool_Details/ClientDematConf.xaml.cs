/*
 * Drives a WPF screen that shows one client's demat movements and pool holdings for a date range,
 * and prints, exports or emails a confirmation statement for one or many clients. The constructor
 * fills the sort and data-criteria combos, starts the exchange load and wires the action bar. OK
 * loads the client list, optionally narrowed by branch, family or subfamily. The pager, the combo
 * or a typed code then picks a client, and GetRefreshDetails fetches that client's rows. Every
 * server call is asynchronous: a fresh proxy is created, a completion handler is attached, and
 * that handler detaches itself when it runs. The shared flags SendEmail and pdf and the field
 * _PrintOptionsSC tell the print, export and mail handlers which path to take, and Dispose aborts
 * open proxies and drops every handler and reference.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using DevExpress.Xpf.Ribbon;
using System.Windows.Controls;
using System.Globalization;
using Model;
using System.ServiceModel;
using System.Collections;
using DevExpress.XtraPrinting;
using System.IO;
using System.Diagnostics;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Printing;
using AppControls;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Grid;
using DevExpress.Data;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.AddonProxy;

namespace FenraTo.QuanevoData.DpPool_Details
{
    /// <summary>
    /// Interaction logic for ClientDematConf.xaml
    /// </summary>
    public partial class ClientDematConf : BaseControl, IBaseControl
    {
        #region Variable Decleration

        #region Objects
        /// <summary>
        /// Master-data proxy, created anew each time branch, family or subfamily lists are
        /// requested; proxy_GetGlobalSelectionDetailsCompleted reads this field to detach itself.
        /// </summary>
        private MasterServiceClient proxy = null;
        /// <summary>
        /// Query-data proxy shared by the client-list, transaction, exchange and direct-print
        /// requests. Each request replaces it with a new client, so a completion handler detaches
        /// from whichever instance the field holds when it runs.
        /// </summary>
        private QuanevoDataServiceClient _proxyQueryData = null;
        /// <summary>
        /// Report-service proxy for PDF preview, export and mail requests; the preview path also
        /// downloads the generated file through it.
        /// </summary>
        private MyServiceClient _ReportProxy = null;
        /// <summary>
        /// Duplex progress client started after an export or mail reply; per-client status then
        /// arrives through ServiceFactory.PdfGeneratedCountReceived.
        /// </summary>
        private ReportProgressServiceClient _loReportProgressServiceClient = null;
        /// <summary>
        /// Records which option the user invoked, such as Excel or Email, before that action runs.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Search popup used by the print dialog's range and UDS pickers; the UDS click handler
        /// replaces it with a new window each time.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Builds the search grid's columns from the pipe-separated lists set in
        /// GridSearchColumnGenerator.
        /// </summary>
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Modal window that hosts the print-options dialog; dxBillPrint_Closed sets it back to
        /// null.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Modal window that hosts the send-email form opened after a mail run.
        /// </summary>
        BaseDXWindow _window = null;
        #endregion
        #region Classes
        /// <summary>
        /// Options chosen in the print dialog. The sender of its OK event replaces this object, and
        /// its OutputIndex then steers both print completion handlers.
        /// </summary>
        Model.PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();
        /// <summary>
        /// Print-options control, rebuilt on every PrintClick.
        /// </summary>
        BillPrintOption ReportClientDematConf = new BillPrintOption(" ");
        /// <summary>
        /// Download helper; its completion handler is dwnldEng_DownloadFileCompleted.
        /// </summary>
        DownloadEngine dwnldEng = new DownloadEngine();
        FenraTo.Common.SendEmailOptions objSendMailForm = null;
        #endregion
        #region Lists
        /// <summary>
        /// Items of the sort combo, filled once in SetDetails.
        /// </summary>
        List<ClientDematConf.SortingSC> _SortList = new List<ClientDematConf.SortingSC> { };
        /// <summary>
        /// Subfamily rows from the master service; checkForBranchFilter narrows them by the ticked
        /// branches before they are shown.
        /// </summary>
        List<Model.GetSubfamily> _listSubFamily = new List<GetSubfamily>();
        /// <summary>
        /// Family rows from the master service, narrowed by branch in the same way as the subfamily
        /// rows.
        /// </summary>
        List<Model.GetFamilyMaster> _listFamily = new List<GetFamilyMaster>();
        List<Model.GetBranchMaster> _listBranchMaster = new List<GetBranchMaster>();
        /// <summary>
        /// Clients loaded by OK or by a typed code. Their RECORDNUMBER values are what the pager
        /// navigates by, and the mail step takes its addresses from here.
        /// </summary>
        List<Model.getClientlisttable> _clientList = new List<getClientlisttable>();
        /// <summary>
        /// Transaction rows for the current client. NDEMATTYPE splits them across the tab grids,
        /// and a non-empty list is what enables Excel and Email.
        /// </summary>
        List<Model.ClientDematDetails> _ClientDematDts = new List<Model.ClientDematDetails> { };
        /// <summary>
        /// Beneficiary holding rows that feed grdHoldDet and the three totals.
        /// </summary>
        List<Model.beneficiaryholdingSC> _beneficiaryholding = new List<Model.beneficiaryholdingSC> { };
        /// <summary>
        /// Items of the data-criteria combo, filled once in SetDetails.
        /// </summary>
        List<ClientDematConf.DataCriteriaSC> _DataCriteria = new List<ClientDematConf.DataCriteriaSC> { };
        /// <summary>
        /// Clients picked in the search window. Range mode appends to it, and UDS mode rebuilds it
        /// from the window's selected items.
        /// </summary>
        IList<Model.getClientlisttable> loSelectedList = new List<Model.getClientlisttable> { };
        /// <summary>
        /// Rows shown in the shortcut help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Grids to export, filled in ExcelClick in the same order as ListsheetNames.
        /// </summary>
        List<GridControl> ListGrid = null;
        /// <summary>
        /// Sheet names that pair by position with ListGrid.
        /// </summary>
        List<string> ListsheetNames = null;
        /// <summary>
        /// Unpacked container list from the most recent query-data or master-data reply; each
        /// handler reads its data from it by index.
        /// </summary>
        List<Model.ListContainer> listContainer = null;
        /// <summary>
        /// Container list unpacked from the report-service export reply.
        /// </summary>
        List<Model.ListContainer> _mListContainer = null;
        /// <summary>
        /// Email log rows from the export reply; the progress handler updates their send status in
        /// place, matching on client code.
        /// </summary>
        List<Model.EmailLogGrid> mlist
        {
            get;
            set;
        }
        #endregion
        #region Models
        /// <summary>
        /// Addresses, attachment and subject handed to the send-email form.
        /// </summary>
        Model.EmailParameter _emailParam = null;
        #endregion
        #region Structs
        /// <summary>
        /// Financial-year bounds that RefreshAction checks against, parsed with the fixed
        /// dd/MM/yyyy pattern. DateTime.ParseExact throws FormatException if the company value does
        /// not match that pattern, and being field initializers these run before the constructor.
        /// </summary>
        System.DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        System.DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        #endregion
        #region Integers
        /// <summary>
        /// CurrentRecordNumber follows the selected client's RECORDNUMBER; lnCopy is recomputed
        /// from the output index on each print OK.
        /// </summary>
        Int32 CurrentRecordNumber = 1, lnCopy = 0;
        #endregion
        #region Booleans
        /// <summary>
        /// Set once OK is clicked. It gates the navigation, mail, Excel and submit buttons, and
        /// while it is false a typed code's result replaces _clientList.
        /// </summary>
        bool IsOKClick = false;
        /// <summary>
        /// pdf is passed to the export request. SendEmail marks that the pending export belongs to
        /// the Email button rather than the print dialog, and the completion handlers branch on it.
        /// </summary>
        bool pdf;
        bool SendEmail;
        #endregion
        #region Strings
        /// <summary>
        /// Which picker opened the search window (UDS, ClientFrom or ClientTo); it chooses the
        /// column layout.
        /// </summary>
        String OptionCalledFor = string.Empty;
        /// <summary>
        /// Quoted UDS code list, or a single client code, sent with print requests.
        /// </summary>
        String Udsstr = string.Empty;
        /// <summary>
        /// AccountCode is the last typed code that was looked up; strReoprtHeader is the shared
        /// report and Excel header.
        /// </summary>
        string AccountCode = string.Empty, strReoprtHeader = string.Empty;
        /// <summary>
        /// Pipe-separated column specifications handed to the search grid generator.
        /// </summary>
        string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        /// <summary>
        /// lcFilter is the caption of the search button last pressed; tcMainstring is the filter
        /// clause sent for it.
        /// </summary>
        String lcFilter = string.Empty, tcMainstring = string.Empty;
        /// <summary>
        /// Comma-joined codes from the lookups and the search window, and the group type being
        /// loaded.
        /// </summary>
        String SelectedText = string.Empty, selectedFamily = string.Empty, selectedBranch = string.Empty, selectionCriteria = string.Empty,selectedSubFamily=string.Empty;
        #endregion
        #endregion

        #region Get Sorting Details

        /// <summary>
        /// Row type for the sort combo; SORTING is the text SortAccountList compares cboSort.Text
        /// against.
        /// </summary>
        public class SortingSC
        {
            /// <summary>
            /// for SQL Display Member
            /// </summary>
            public string SORTING { get; set; }
        }

        #endregion

        #region Get Datacriteria Details

        /// <summary>
        /// Row type for the data-criteria combo. Its text, Both, Inward or Outward, is the first
        /// argument of every transaction, print and export request.
        /// </summary>
        public class DataCriteriaSC
        {
            /// <summary>
            /// for SQL Display Member
            /// </summary>
            public string DATACRITERIA { get; set; }
        }

        #endregion


        public ClientDematConf()
        {
            // Must run first so that the named controls used below exist.
            InitializeComponent();
            // Hands the action bar and the OK button to the base-class fields of these names.
            _CurrActionControl = myActionCtrl;
            _CurrActionControl1 = btnOk;
            // Fills the combos, starts the asynchronous exchange load and sets the default dates
            // before the buttons are wired.
            SetDetails();
            CrudNavigation();
            ShortCutBind();
            // Only Reset is enabled at this point, because IsOKClick is still false.
            this.EnableButtons(true);
            // Until OK is clicked, the account is entered as typed text; OkAction swaps these two
            // editors.
            ccboCbcode.Visibility = System.Windows.Visibility.Collapsed;
            ctxtAccCode.Visibility = System.Windows.Visibility.Visible;
            // Sets the initial report header on every tab view from the default dates.
            this.ExcelHeaderFunc();
        }

        #region Buttons Refresh, Smail, Export to Excel

        /// <summary>
        /// Reset follows the argument, while navigation, mail, Excel and submit follow IsOKClick.
        /// Calling this with true before OK therefore still leaves them disabled.
        /// </summary>
        void EnableButtons(bool IsTrue)
        {
            myActionCtrl.EnableButton(ButtonType.Reset, IsTrue);
            myActionCtrl.EnableButton(ButtonType.Navigate, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.First, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Last, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Next, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.SendMail, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.ExportToExcel, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Submit, IsOKClick);
        }

        #endregion

        /// <summary>
        /// Binds each action-bar button and the OK button to its handler; every lambda returns true
        /// after its method runs.
        /// </summary>
        void CrudNavigation()
        {
            btnOk.OkFunc = () =>
            {
                OkAction();
                return true;
            };
            myActionCtrl.RefreshFunc = () =>
            {
                RefreshAction();
                return true;
            };
            myActionCtrl.SendMailFunc = () =>
            {
                EmailClick();
                return true;
            };
            myActionCtrl.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            myActionCtrl.PrintFunc = () =>
            {
                PrintClick();
                return true;
            };
            myActionCtrl.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        #region Shortcut Key Getting Details

        private void InfoClick()
        {
            // Sets the base flag that shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Builds nine rows of label, key chord and description and passes them to the shortcut
            // help grid.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok Click" });
            lstShortcutInfo.Add(new tbllds { STr1 = "First", STr2 = "Alt + F", STr3 = "First Navigation" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Previous", STr2 = "Alt + V", STr3 = "Previous Navigation" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Next", STr2 = "Alt + N", STr3 = "Next Navigation" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Last", STr2 = "Alt + L", STr3 = "Last Navigation" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Send Mail", STr2 = "Alt + A", STr3 = "Send Mail Navigation" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        void PrintClick()
        {
            // A fresh options control is built on every print, so no handler or setting from an
            // earlier dialog is carried over.
            ReportClientDematConf = new BillPrintOption(" ");

            ReportClientDematConf.Loaded += (Src, ex) =>
            {
                // Once the control has loaded, its output combo is refilled from its own ComboFill
                // resource without the Email entry, so mail cannot be chosen here.
                ReportClientDematConf.ccboOutput.ItemsSource = (ReportClientDematConf.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };

            // UDSClickEvent opens the client search window; OkClickEvent validates the choices and
            // starts the print or export request.
            ReportClientDematConf.UDSClickEvent += new EventHandler(ReportClientDematConf_UDSClickEvent);
            ReportClientDematConf.OkClickEvent += new EventHandler(ReportClientDematConf_OkClickEvent);
            // Hides the output, brokerage and company groups and shows the client group and
            // confirmation options.
            ReportClientDematConf.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;
            ReportClientDematConf.lytGrpClient.Visibility = System.Windows.Visibility.Visible;
            ReportClientDematConf.ClientConfOpt.Visibility = System.Windows.Visibility.Visible;
            ReportClientDematConf.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
            ReportClientDematConf.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
            ReportClientDematConf.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
            // Default output file name for the statement.
            ReportClientDematConf.ctxtFilename.Text = "CLDECONF";
            ReportClientDematConf.lytitmSeleClient.Visibility = System.Windows.Visibility.Visible;
            // With a client in the combo, the dialog defaults to that one client; without one, the
            // select-client option is disabled.
            if (!string.IsNullOrWhiteSpace(ccboCbcode.Text))
                ReportClientDematConf.chkSelectClient.IsChecked = true;
            else
                ReportClientDematConf.lytitmSeleClient.IsEnabled = false;

            // Dialog window pinned to the top-left, sliding in from the top, with the dialog's own
            // navigation bar as its action control.
            dxWindow = new BaseDXWindow
            {
                _CurrActionControl = ReportClientDematConf.navPrintOk,
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.SlideInFromTop,
                Title = "Client Wise Demat Confirmation Statement",
                Content = ReportClientDematConf,
            };
            // Clears dxWindow when the dialog closes; OkClickEvent closes the dialog itself before
            // sending its request.
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            // Shown modally, so PrintClick returns only after the dialog has closed.
            dxWindow.ShowDialog();
        }

        #region Excel Export Details to Excel

        void ExcelClick()
        {
            // Exports only when transaction rows are loaded; holdings alone do not enable it.
            if (_ClientDematDts != null && _ClientDematDts.Count > 0)
            {
                // Logs the Excel option, with the client name, before the export.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "DP Pool Details - Client Demat Details - Excel Click, Client Name: " + txtAccName.Text, 337);
                // ListGrid and ListsheetNames are built in step, so each grid lands on the sheet
                // at the same position. After a refresh with transaction rows, every transaction
                // grid holds a list, possibly empty, and is exported, while grdHoldDet is left out
                // when no holdings came back.
                ListGrid = new List<GridControl>();
                ListsheetNames = new List<string>();

                if (grdRecFrmClient.ItemsSource != null)
                {
                    ListGrid.Add(grdRecFrmClient);
                    ListsheetNames.Add("Payin");
                }
                if (grdGivToClient.ItemsSource != null)
                {
                    ListGrid.Add(grdGivToClient);
                    ListsheetNames.Add("PayOut");
                }
                if (grdHoldDet.ItemsSource != null)
                {
                    ListGrid.Add(grdHoldDet);
                    ListsheetNames.Add("Holding details");
                }
                if (grdPayoutToBen.ItemsSource != null)
                {
                    ListGrid.Add(grdPayoutToBen);
                    ListsheetNames.Add("To Beneficiary");
                }
                if (grdPayinFrmBen.ItemsSource != null)
                {
                    ListGrid.Add(grdPayinFrmBen);
                    ListsheetNames.Add("From Beneficiary");
                }
                if (grdPoolToPool.ItemsSource != null)
                {
                    ListGrid.Add(grdPoolToPool);
                    ListsheetNames.Add("Pool-To-Pool");
                }
                if (grdSttlemetTrf.ItemsSource != null)
                {
                    ListGrid.Add(grdSttlemetTrf);
                    ListsheetNames.Add("Intsettl");
                }

                // Passing an argument rebuilds strReoprtHeader without touching the tab views.
                ExcelHeaderFunc("Excel");
                // Hands the collected grids, their sheet names, the report header,
                // CurrentCompany.Telnofen and two pipe-separated lists, together with the first
                // sheet's name and the configured Excel version, to the shared export helper.
                TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "Payin", 
                    ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, 
                    "CBOOKTYPE|CSCRIPNAME|NRECQTY", "Yellow|Cyan|Pink", AppResources.XLVersion);
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Export to Excel",ccboCbcode);
            }
        }

        #endregion

        #region Report Header Function

        void ExcelHeaderFunc(string ExcelCk = null)
        {
            // Builds a pipe-separated header from the financial year, the date range, the exchange
            // choice and the account. With all exchanges ticked, the exchange part reads "Exchange
            // : All Selected|". The account part uses the combo text, or the typed code when the
            // combo is empty.
            strReoprtHeader = string.Format("Client Demat Confirmation for the Financial Year : {0} |", CurrentCompany.FinancialYear);
            strReoprtHeader += string.Format("From Dates :{0} To Dates :{1}  ", dtxtFrom.DateTime.ToString("dd/MM/yyyy"), dtxtTo.DateTime.ToString("dd/MM/yyyy"));
            strReoprtHeader += string.Format("Exchange : {0}|", chkExch.IsChecked == true ? "All Selected" : cboExchange.cboExchange.Text);
            strReoprtHeader += string.Format("Account Code : {0}|", ccboCbcode.Text == string.Empty ? ctxtAccCode.Text : ccboCbcode.Text);
            strReoprtHeader += string.Format("Account Name : {0}|", txtAccName.Text);
            // A null argument, as from the constructor and GetRefreshDetails, also copies the
            // header to all eight tab views.
            if (ExcelCk == null)
            {
                tblTabBentoClnt.CustomReportHeader = strReoprtHeader;
                tblTabGibToClit.CustomReportHeader = strReoprtHeader;
                tblTabHoldDet.CustomReportHeader = strReoprtHeader;
                tblTabPayinFrmBen.CustomReportHeader = strReoprtHeader;
                tblTabPayoutToBen.CustomReportHeader = strReoprtHeader;
                tblTabPoolToPool.CustomReportHeader = strReoprtHeader;
                tblTabRecFrmClient.CustomReportHeader = strReoprtHeader;
                tblTabSttlemetTrf.CustomReportHeader = strReoprtHeader;
            }
        }

        #endregion

        #region Email Option

        void EmailClick()
        {
            // The option is logged before the checks, so it is recorded even when no data is
            // found.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Quanevo Data", "DP Pool Details - Client Demat Details - Email Click, Client Code: " + ccboCbcode.Text, 337);
            // Needs both a client code in the combo and loaded transaction rows.
            if (string.IsNullOrEmpty(ccboCbcode.Text) || (_ClientDematDts == null || _ClientDematDts.Count == 0))
            {
                MessageHelper.Show("No Data Found", "No Data", ccboCbcode);
                return;
            }
            else
            {
                // SendEmail routes _ReportProxy_getExportdematCompleted into its mail branch
                // whatever _PrintOptionsSC holds. The progress reply then opens the send-mail
                // window.
                pdf = true;
                SendEmail = true;
                IsLoading = true;
                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                _ReportProxy.getExportdematCompleted += new EventHandler<FenraTo.ReportDataProxy.getExportdematCompletedEventArgs>(_ReportProxy_getExportdematCompleted);
                // Sends the current screen criteria for the one client in the combo. Selected
                // exchanges are sent with semicolons turned into commas, or as an empty string
                // with flag 0 when All is ticked.
                _ReportProxy.getExportdematAsync(cboDataCrt.Text, dtxtFrom.DateTime, dtxtTo.DateTime, (chkInclBenef.IsChecked) == true ? 1 : 0.IntParseSafe(), (chkExch.IsChecked) == true ? 0 : 1, (chkExch.IsChecked) == true ? "" : cboExchange.cboExchange.Text.Replace(";", ","), 1, 2, 1, "", ccboCbcode.Text, "", "", "", "", 0, 0, 0, 3, 0, 0, pdf);
            }
        }

        #endregion

        #region Refresh Option

        void RefreshAction()
        {
            // Checks run in this order: account code, date order, financial-year bounds, then
            // group filters. The first failure shows its message and stops, so a From date after
            // the To date is reported before any bound check.
            if (String.IsNullOrEmpty(ccboCbcode.Text))
            {
                MessageHelper.Show("Account Code cannot be left empty", "Account Code Problem", ccboCbcode);
                return;
            }
            else if (dtxtTo.DateTime < dtxtFrom.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtTo);
                return;
            }
            else if (dtxtFrom.DateTime < ldStartsysdate)
            {
                MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtFrom);
                return;
            }
            else if (dtxtTo.DateTime > ldEndsysdate)
            {
                MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtTo);
                return;
            }
            // When the whole client base is not chosen, each of branch, family and subfamily needs
            // its all box ticked or real codes in place of the (Not Selected) placeholder.
            if (chkEntireClient.IsChecked == false)
            {
                if (chkBranchSelection.IsChecked == false && lcBrancCode.Text.Equals("(Not Selected)"))
                {
                    MessageHelper.Show("Please Select Branch Code cannot be left Empty", "Branch Code Problem", lcBrancCode);
                    return;
                }
                if (chkFamilySelection.IsChecked == false && lookupFamily.Text.Equals("(Not Selected)"))
                {
                    MessageHelper.Show("Please Select Family Code cannot be left Empty", "Family Code Problem", lookupFamily);
                    return;
                }
                if (chkSubGroupSelection.IsChecked == false && lookupSubFamily.Text.Equals("(Not Selected)"))
                {
                    MessageHelper.Show("Please Select SubFamily Code cannot be left Empty", "SubFamily Code Problem", lookupSubFamily);
                    return;
                }
            }
            // Only reached with all checks passed.
            if (String.IsNullOrEmpty(ccboCbcode.Text))
            {
                MessageHelper.Show("Please Select Account Code cannot be left Empty", "Account Code Problem", ccboCbcode);
                return;
            }
            else
                GetRefreshDetails();
        }

        void GetRefreshDetails()
        {
            // Starts the transaction request, then at once clears all eight grids and sets the
            // totals to 0.00. No earlier client's rows stay visible while the reply is pending;
            // the completion handler refills them.
            IsLoading = true;
            // Null argument: the tab headers are refreshed with the current client and dates.
            ExcelHeaderFunc();
            _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
            _proxyQueryData.demattransactionCompleted += new EventHandler<demattransactionCompletedEventArgs>(_proxyQueryData_demattransactionCompleted);
            // The two trailing empty strings go to the request as-is; the exchange argument
            // follows the same rule as in EmailClick.
            _proxyQueryData.demattransactionAsync(cboDataCrt.Text, dtxtFrom.DateTime, dtxtTo.DateTime, (chkInclBenef.IsChecked) == true ? 1 : 0.IntParseSafe(), ccboCbcode.Text, (chkExch.IsChecked) == true ? 0 : 1, (chkExch.IsChecked) == true ? "" : cboExchange.cboExchange.Text.Replace(";", ","), string.Empty, string.Empty);
            grdRecFrmClient.ItemsSource = grdGivToClient.ItemsSource = grdSttlemetTrf.ItemsSource = grdPoolToPool.ItemsSource = grdPayinFrmBen.ItemsSource = grdPayoutToBen.ItemsSource = grdBentoClnt.ItemsSource = grdHoldDet.ItemsSource = null;
            ntxtTotalShare.Content = ntxtFactoredValue.Content = ntxtNetDifference.Content = "0.00";
        }

        #endregion

        #region OK Button

        void OkAction()
        {
            // Swaps typed entry for the client combo, then requests the filtered client list with
            // user state Ok.
            ccboCbcode.Visibility = System.Windows.Visibility.Visible;
            ctxtAccCode.Visibility = System.Windows.Visibility.Collapsed;
            GetClientDetails(string.Empty, "Ok");
            // Set before the reply arrives, so the navigation buttons are enabled at once.
            this.IsOKClick = true;
            this.EnableButtons(true);
        }

        #endregion

        #region Set Details

        private void SetDetails()
        {
            _SortList.Add(new ClientDematConf.SortingSC { SORTING = "Alphabetical" });
            _SortList.Add(new ClientDematConf.SortingSC { SORTING = "Branchwise" });
            _SortList.Add(new ClientDematConf.SortingSC { SORTING = "Codewise" });
            _SortList.Add(new ClientDematConf.SortingSC { SORTING = "Groupwise" });
            cboSort.ItemsSource = _SortList;
            // Defaults to Alphabetical. _clientList is still empty here, so any sort this triggers
            // has nothing to reorder.
            cboSort.SelectedIndex = 0;

            _DataCriteria.Add(new ClientDematConf.DataCriteriaSC { DATACRITERIA = "Both" });
            _DataCriteria.Add(new ClientDematConf.DataCriteriaSC { DATACRITERIA = "Inward" });
            _DataCriteria.Add(new ClientDematConf.DataCriteriaSC { DATACRITERIA = "Outward" });
            cboDataCrt.ItemsSource = _DataCriteria;
            // Defaults to Both.
            cboDataCrt.SelectedIndex = 0;
            // Asynchronous; the exchange combo fills when _proxyQueryData_getDematClientCompleted
            // runs.
            GetDematClient();
            // The default range runs from the financial-year start to today.
            dtxtFrom.DateTime = this.ldStartsysdate;
            dtxtTo.EditValue = DateTime.Today;
        }

        #endregion

        #region Generating Search Grid

        void GridSearchColumnGenerator()
        {
            // Clears the old columns and any grid filter so the new layout starts unfiltered.
            mSearchBox.Columns.Clear();
            mSearchBox.GridControl.FilterString = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            // The column lists are pipe-separated and pair by position, one entry per column. UDS
            // gets five columns starting with Select; range picking gets four. Any other
            // OptionCalledFor leaves the grid with no columns.
            if (OptionCalledFor == "UDS")
            {
                mSearchBox.Title = "Uds Search window";
                lcFieldHeader = "Select|Account Code|Account Name|Branch Code|Terminal Code";
                lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lnColumnWidth = "130|150|250|100|100";
                lcDataType = "K|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N";
                generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);
            }
            if (OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo")
            {
                mSearchBox.Title = "Range Search Window";
                lcFieldHeader = "Account Code|Account Name|Branch Code|Terminal Code";
                lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                lcColumnVisible = "Y|Y|Y|Y";
                lnColumnWidth = "110|250|100|100";
                lcDataType = "C|C|C|C";
                lcColumnSummary = "N|N|N|N";
                generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);
            }
        }

        #endregion

        #region Move to particular Record

        void SetControlAccCounter(int _currRecord)
        {
            try
            {
                // Finds the client whose RECORDNUMBER equals the pager index, shows it and reloads
                // its transactions. An index with no matching client changes nothing, and any
                // exception is written to the error log instead of propagating.
                if (_clientList != null && _clientList.Count > 0)
                {
                    var ccbocode = _clientList.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                    if (ccbocode.Count > 0)
                    {
                        SetClientcode(ccbocode[0]);
                        GetRefreshDetails();
                    }
                    ccbocode = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void SetClientcode(getClientlisttable _ClientCode)
        {
            // Shows the client's code in the combo text and its name beside it.
            ccboCbcode.Text = _ClientCode.OOWNCODE;
            txtAccName.Text = _ClientCode.FIBSACCT;
        }

        #endregion

        #region Branch Filter

        private void checkForBranchFilter(string filterCriteria)
        {
            // Branches ticked in the branch lookup; an empty list means no branch narrowing.
            List<GetBranchMaster> listBranch = (lcBrancCode.ItemsSource as List<GetBranchMaster>).Where(x => x.NSelect == true).ToList<GetBranchMaster>();
            // An empty filterCriteria rebuilds both lookups; "Family" or "SubFamily" rebuilds only
            // that one.
            if (filterCriteria == "" || filterCriteria == "Family")
            {
                if (listBranch.Count != 0)
                {
                    // Keeps the families whose BRCODE matches a ticked branch, as new rows with
                    // NSelect cleared. With branch B1 ticked and families in B1 and B2, only the
                    // B1 families remain, all unticked.
                    List<GetFamilyMaster> fList = _listFamily.Join(listBranch, list => list.BRCODE, listBranch => listBranch.BRANCHCODE, (list, listBranch) => new GetFamilyMaster
                    {
                        BRCODE = list.BRCODE,
                        FIBSACCT = list.FIBSACCT,
                        OOWNCODE = list.OOWNCODE,
                        NSelect = false,
                    }).ToList<GetFamilyMaster>();
                    lookupFamily.ItemsSource = null;
                    lookupFamily.ItemsSource = fList;
                    fList = null;
                }
                else
                {
                    lookupFamily.ItemsSource = _listFamily;
                }
                // The text becomes empty when all families are ticked, otherwise the (Not
                // Selected) placeholder that the OK and refresh checks reject.
                lookupFamily.Text = chkFamilySelection.IsChecked == true ? string.Empty : "(Not Selected)";
            }
            if (filterCriteria == "" || filterCriteria == "SubFamily")
            {
                if (listBranch.Count != 0)
                {
                    // Same join for subfamilies, also copying CINTERESTCODE.
                    List<GetSubfamily> sList = _listSubFamily.Join(listBranch, list => list.BRCODE, listBranch => listBranch.BRANCHCODE, (list, listBranch) => new GetSubfamily
                    {
                        BRCODE = list.BRCODE,
                        FIBSACCT = list.FIBSACCT,
                        OOWNCODE = list.OOWNCODE,
                        NSelect = false,
                        CINTERESTCODE = list.CINTERESTCODE,
                    }).ToList<GetSubfamily>();
                    lookupSubFamily.ItemsSource = null;
                    lookupSubFamily.ItemsSource = sList;
                    sList = null;
                }
                else
                {
                    lookupSubFamily.ItemsSource = _listSubFamily;
                }
                // Same placeholder rule as for families, driven by the subgroup all box.
                lookupSubFamily.Text = chkSubGroupSelection.IsChecked == true ? string.Empty : "(Not Selected)";
            }
            listBranch = null;
        }

        #endregion
        
        #region To Get Client Details

        /// <summary>
        /// The tcMainstring parameter hides the field of the same name, so the clause built here is
        /// not kept after the call. UserCont travels as the user state and picks the completion
        /// branch: Ok, Search or Lost.
        /// </summary>
        void GetClientDetails(string tcMainstring, string UserCont)
        {
            // Filters are added only when the entire-client box is unticked, after the same
            // placeholder checks as RefreshAction.
            if (chkEntireClient.IsChecked == false)
            {
                if (chkBranchSelection.IsChecked == false && lcBrancCode.Text.Equals("(Not Selected)"))
                {
                    MessageHelper.Show("Please Select Branch Code cannot be left Empty", "Branch Code Problem", lcBrancCode);
                    return;
                }
                if (chkFamilySelection.IsChecked == false && lookupFamily.Text.Equals("(Not Selected)"))
                {
                    MessageHelper.Show("Please Select Family Code cannot be left Empty", "Family Code Problem", lookupFamily);
                    return;
                }
                if (chkSubGroupSelection.IsChecked == false && lookupSubFamily.Text.Equals("(Not Selected)"))
                {
                    MessageHelper.Show("Please Select SubFamily Code cannot be left Empty", "SubFamily Code Problem", lookupSubFamily);
                    return;
                }
                if (chkBranchSelection.IsChecked == false)
                {
                    // With branches "B1, B2" selected, this appends " and Ldfibs.Brcode in
                    // ('B1','B2') ".
                    tcMainstring = tcMainstring + " and Ldfibs.Brcode in (" + QuoteCodeList(lcBrancCode.Text) + ") ";
                }

                if (chkFamilySelection.IsChecked == false)
                {
                    tcMainstring = tcMainstring + " and Ldfibs.Family in (" + QuoteCodeList(lookupFamily.Text) + ") ";
                }

                if (chkSubGroupSelection.IsChecked == false)
                {
                    tcMainstring = tcMainstring + " and Ldfibs.subfamily in (" + QuoteCodeList(lookupSubFamily.Text) + ") ";
                }
            }

            IsLoading = true;
            _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
            _proxyQueryData.getDematClientListCompleted += new EventHandler<getDematClientListCompletedEventArgs>(_proxyQueryData_getDematClientListCompleted);
            _proxyQueryData.getDematClientListAsync(tcMainstring, string.Empty, UserCont);
            // The combo stays empty until the reply rebinds it.
            ccboCbcode.ItemsSource = null;
        }

        private static string QuoteCodeList(string codes)
        {
            // Splits on commas, trims each code, doubles single quotes and wraps each in quotes.
            // "B1, B'2" becomes "'B1','B''2'", and an empty string becomes "''".
            return string.Join(",", codes.Split(',').Select(x => "'" + x.Trim().Replace("'", "''") + "'").ToArray());
        }

        void clientNameFunc()
        {
            // Runs when the combo selection changes. It looks the client up by code, shows the
            // name and moves the pager to that client's RECORDNUMBER.
            getClientlisttable _ccboselecteditem = (getClientlisttable)ccboCbcode.SelectedItem;
            getClientlisttable _ClientMaster = new getClientlisttable();
            _ClientMaster = _clientList.Where(x => x.OOWNCODE == _ccboselecteditem.OOWNCODE).FirstOrDefault();
            txtAccName.Text = _ClientMaster.FIBSACCT;
            CurrentRecordNumber = _ClientMaster.RECORDNUMBER;

            // ActiveIndex is assigned only when it differs from the record number.
            if (CurrentRecordNumber != myActionCtrl.ActiveIndex)
                myActionCtrl.ActiveIndex = CurrentRecordNumber;
            
            _ccboselecteditem = null;
            _ClientMaster = null;
        }

        bool GetDematClient()
        {
            // Starts the exchange load; returns true without waiting for the reply.
            IsLoading = true;
            _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
            _proxyQueryData.getDematClientCompleted += new EventHandler<getDematClientCompletedEventArgs>(_proxyQueryData_getDematClientCompleted);
            _proxyQueryData.getDematClientAsync(null);
            return true;
        }

        #endregion

        #region Sorting

        void SortAccountList()
        {
            // Reorders only when a sort item is chosen and there is more than one client, then
            // rebinds the combo, shows the first client and renumbers. Codewise with C3, C1, C2
            // gives C1, C2, C3, with C1 shown and numbered 0.
            if (_clientList != null)
                if (cboSort.SelectedItem != null & (_clientList.Count > 1))
                {
                    if (cboSort.Text == "Alphabetical")
                        _clientList = _clientList.OrderBy(p => p.FIBSACCT).ToList();
                    else if (cboSort.Text == "Codewise")
                        _clientList = _clientList.OrderBy(p => p.OOWNCODE).ToList();
                    else if (cboSort.Text == "Branchwise")
                        _clientList = _clientList.OrderBy(p => p.BRCODE).ToList();
                    else if (cboSort.Text == "Groupwise")
                        _clientList = _clientList.OrderBy(p => p.GROUPCODE).ToList();
                    if (_clientList != null)
                    {
                        ccboCbcode.ItemsSource = _clientList;
                        ccboCbcode.Text = _clientList.FirstOrDefault().OOWNCODE;
                        txtAccName.Text =_clientList.FirstOrDefault().FIBSACCT;
                    }
                    UpdateRecordNumber(_clientList);
                }
        }

        void UpdateRecordNumber(List<getClientlisttable> listAccounts)
        {
            // Writes each position, counting from 0, as RECORDNUMBER. It indexes _clientList by
            // the count of the list passed in, which SortAccountList passes as _clientList itself.
            for (int count = 0; count < listAccounts.Count; count++)
                _clientList[count].RECORDNUMBER = count;
        }

        #endregion

        #region Event Handlers

        #region Option History

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Only detaches itself; the reply carries nothing this screen uses.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #endregion

        #region Download Event

        private void _proxyQueryData_getDosdemattransactionCompleted(object sender, getDosdemattransactionCompletedEventArgs e)
        {
            // Direct-print reply. OutputIndex 0, 1 and 3 map to print modes 1, 2 and 4, and any
            // other index prints nothing. A null result shows the no-data message instead.
            IsLoading = false;
            _proxyQueryData.getDosdemattransactionCompleted -= new EventHandler<getDosdemattransactionCompletedEventArgs>(_proxyQueryData_getDosdemattransactionCompleted);
            if (e.Result != null)
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (_PrintOptionsSC.OutputIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null);
                    }
                }
            }
            else
                MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", ccboCbcode);
        }

        private void _proxyQueryData_demattransactionCompleted(object sender, demattransactionCompletedEventArgs e)
        {
            IsLoading = false;
            // Collapses the account-selection group so the result tabs get the room.
            lygrpAccSelct.IsCollapsed = true;
            _proxyQueryData.demattransactionCompleted -= new EventHandler<demattransactionCompletedEventArgs>(_proxyQueryData_demattransactionCompleted);
            listContainer = new List<ListContainer> { };

            // The reply unpacks into containers: index 0 holds transaction rows and index 1
            // beneficiary holdings.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listContainer, true))
            {
                _ClientDematDts = DeCompressor.Execute<List<ClientDematDetails>>(listContainer[0].ListItem, "");
                _beneficiaryholding = DeCompressor.Execute<List<beneficiaryholdingSC>>(listContainer[1].ListItem, "");

                if (_ClientDematDts != null && _ClientDematDts.Count > 0)
                {
                    // NDEMATTYPE 0 to 6 send rows to grdRecFrmClient, grdGivToClient,
                    // grdSttlemetTrf, grdPoolToPool, grdPayinFrmBen, grdPayoutToBen and
                    // grdBentoClnt in that order; rows with any other type appear in no grid.
                    grdRecFrmClient.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(0)).ToList();
                    grdGivToClient.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(1)).ToList();
                    grdSttlemetTrf.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(2)).ToList();
                    grdPoolToPool.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(3)).ToList();
                    grdPayinFrmBen.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(4)).ToList();
                    grdPayoutToBen.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(5)).ToList();
                    grdBentoClnt.ItemsSource = _ClientDematDts.Where<ClientDematDetails>(x => x.NDEMATTYPE.Equals(6)).ToList();
                }
                else
                {
                    // With no transaction rows, every transaction grid is unbound, which also
                    // keeps ExcelClick from exporting them.
                    grdRecFrmClient.ItemsSource = grdGivToClient.ItemsSource = grdSttlemetTrf.ItemsSource = grdPoolToPool.ItemsSource = grdPayinFrmBen.ItemsSource = grdPayoutToBen.ItemsSource = grdBentoClnt.ItemsSource = null;
                }
                // Totals are summed over the holdings and formatted with invariant grouping:
                // market values 1000 and 234.5 show as 1,234.50. Net difference is the sum of
                // market minus factor value, and with no holdings the totals keep the 0.00 set by
                // GetRefreshDetails.
                if (_beneficiaryholding != null && _beneficiaryholding.Count > 0)
                {
                    grdHoldDet.ItemsSource = _beneficiaryholding;
                    ntxtTotalShare.Content = _beneficiaryholding.Sum(x => x.NMARKETVALUE).ToString("0,0.00;", System.Globalization.CultureInfo.InvariantCulture);
                    ntxtFactoredValue.Content = _beneficiaryholding.Sum(x => x.NFACTORVALUE).ToString("0,0.00;", System.Globalization.CultureInfo.InvariantCulture);
                    ntxtNetDifference.Content = _beneficiaryholding.Sum(x => (x.NMARKETVALUE - x.NFACTORVALUE)).ToString("0,0.00;", System.Globalization.CultureInfo.InvariantCulture);
                }
                else
                    grdHoldDet.ItemsSource = null;
            }
        }

        private void _proxyQueryData_getDematClientCompleted(object sender, getDematClientCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyQueryData.getDematClientCompleted -= new EventHandler<getDematClientCompletedEventArgs>(_proxyQueryData_getDematClientCompleted);
            listContainer = new List<ListContainer> { };
            // Fills the exchange combo from container 0 and selects its first entry.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listContainer, true))
            {
                cboExchange.ItemsSource = null;
                cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(listContainer[0].ListItem, "");
                cboExchange.SelectedIndex = 0;
            }
        }

        private void _proxyQueryData_getDematClientListCompleted(object sender, getDematClientListCompletedEventArgs e)
        {
            // The user state sent with the request picks one of three branches: Ok, Search or
            // Lost.
            IsLoading = false;
            _proxyQueryData.getDematClientListCompleted -= new EventHandler<getDematClientListCompletedEventArgs>(_proxyQueryData_getDematClientListCompleted);
            listContainer = new List<ListContainer> { };
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listContainer, true))
            {
                List<getClientlisttable> loResult = DeCompressor.Execute<List<getClientlisttable>>(listContainer[0].ListItem, "");
                // Ok: binds the list, selects the first client and sets the pager total to the
                // count; an empty result clears the combo and sets the total to zero.
                if (Convert.ToString(e.UserState) == "Ok")
                {
                    _clientList = loResult;
                    if (_clientList != null && _clientList.Count > 0)
                    {
                        ccboCbcode.ItemsSource = _clientList;
                        ccboCbcode.SelectedIndex = 0;
                        myActionCtrl._TotalCount = _clientList.Count;
                    }
                    else
                    {
                        ccboCbcode.Text = string.Empty;
                        ccboCbcode.ItemsSource = null;
                        myActionCtrl._TotalCount = 0;
                    }
                }
                else if (Convert.ToString(e.UserState) == "Search")
                {
                    if (loResult != null && loResult.Count > 0)
                    {
                        mSearchBox.ItemsSource = loResult;
                    }
                    else
                    {
                        mSearchBox.ItemsSource = null;
                        MessageHelper.Show("No data found", "Data");
                        return;
                    }
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
                else if (Convert.ToString(e.UserState) == "Lost")
                {
                    if (loResult != null && loResult.Count > 0)
                    {
                        // Before OK, the typed code's result becomes the navigable list; after OK,
                        // the existing list is kept.
                        if (!IsOKClick)
                            _clientList = loResult;
                        txtAccName.Text = loResult[0].FIBSACCT;
                        // Remembers the accepted code so a later LostFocus with the same text
                        // makes no request.
                        AccountCode = ctxtAccCode.Text.Trim();
                        SetClientcode(loResult[0]);
                        GetRefreshDetails();
                        myActionCtrl.EnableButton(ButtonType.Navigate, true);
                        myActionCtrl.EnableButton(ButtonType.Submit, true);
                        ccboCbcode.Text = AccountCode;
                    }
                    else
                    {
                        // An unknown code clears the name and the remembered code and disables
                        // navigate and submit.
                        System.Windows.MessageBox.Show("Client code does not exist");
                        txtAccName.Text = string.Empty;
                        AccountCode = string.Empty;
                        myActionCtrl.EnableButton(ButtonType.Navigate, false);
                        myActionCtrl.EnableButton(ButtonType.Submit, false);
                        ccboCbcode.Text = AccountCode;
                    }
                }
            }
        }

        void proxy_GetGlobalSelectionDetailsCompleted(object sender, GetGlobalSelectionDetailsCompletedEventArgs e)
        {
            // The user state picks the container to read: 0 for branches, 1 for families, 2 for
            // subfamilies. Family and subfamily lists are then narrowed by the ticked branches,
            // and IsLoading is cleared even when the reply fails.
            proxy.GetGlobalSelectionDetailsCompleted -= new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
            listContainer = new List<ListContainer> { };
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listContainer, true))
            {
                if (e.UserState.ToString() == "Branch")
                {
                    lcBrancCode.ItemsSource = _listBranchMaster=
                         DeCompressor.Execute<List<Model.GetBranchMaster>>(listContainer[0].ListItem, "");
                }
                if (e.UserState.ToString() == "Family")
                {
                      List<GetFamilyMaster> list = _listFamily=
                         DeCompressor.Execute<List<Model.GetFamilyMaster>>(listContainer[1].ListItem, "");
                    checkForBranchFilter("Family");
                }
                if (e.UserState.ToString() == "SubFamily")
                {
                      List<GetSubfamily> list = _listSubFamily=
                         DeCompressor.Execute<List<Model.GetSubfamily>>(listContainer[2].ListItem, "");
                    checkForBranchFilter("SubFamily");
                }
            }
            IsLoading = false;
        }

        #endregion

        #region Print and Export Events

        void ReportClientDematConf_UDSClickEvent(object sender, EventArgs e)
        {
            // The sender carries the picker name; an empty string counts as ClientFrom. Each click
            // builds a new search window, attaches its three handlers, lays out the columns and
            // shows it without blocking.
            OptionCalledFor = (string)sender == string.Empty ? "ClientFrom" : (string)sender;
            mSearchBox = new LDSearchWindow();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            GridSearchColumnGenerator();
            mSearchBox.Show();
        }

        void ReportClientDematConf_OkClickEvent(object sender, EventArgs e)
        {
            // Four checks run in order, and all are skipped when all accounts is ticked. With
            // alphabetic selection off, both start and end codes are required and the start must
            // not sort after the end. With it on, range mode needs both names and UDS mode needs
            // at least one UDS code.
            if ((ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false) ? (string.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelFrom.Text) || string.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelTo.Text)) : false)
               MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem", ReportClientDematConf.ctxtAlphaSelFrom);
            else if ((ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false && !string.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelFrom.Text)) ? string.Compare(ReportClientDematConf.ctxtAlphaSelFrom.Text, ReportClientDematConf.ctxtAlphaSelTo.Text) > 0 : false)
               MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem", ReportClientDematConf.ctxtAlphaSelTo);

            else if ((ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == true && ReportClientDematConf.rdRange.IsChecked == true) ? (string.IsNullOrEmpty(ReportClientDematConf.ctxtClientFrom.Text) || string.IsNullOrEmpty(ReportClientDematConf.ctxtClientTo.Text)) : false)
               MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem", ReportClientDematConf.ctxtClientFrom);
            
            else if ((ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.rdUds.IsChecked == true && ReportClientDematConf.chkAlphaSel.IsChecked == true) ? (string.IsNullOrEmpty(ReportClientDematConf.ctxtUdsSel.Text)) : false)
               MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem", ReportClientDematConf.ctxtUdsSel);

            else
            {
                // The dialog passes its options object as the sender.
                _PrintOptionsSC = (PrintOptionsSC)sender;
                SendEmail = false;
                // Detaches the options control, then closes the dialog, which clears dxWindow
                // through dxBillPrint_Closed.
                dxWindow.Content = null;
                dxWindow.Close();
                IsLoading = true;
                // OutputIndex 0 gives lnCopy 0, 1 gives 1, and every other index gives 1.
                lnCopy = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? (Convert.ToInt32(_PrintOptionsSC.OutputIndex)) : 1;
                // Quotes each comma-separated UDS code without trimming: "C1,C2" becomes
                // "'C1','C2'", while "C1, C2" keeps the space, giving "'C1',' C2'".
                List<string> SelectedUDSCode = ReportClientDematConf.ctxtUdsSel.Text.Split(',').ToList<string>();
                List<string> UDSSPlit = SelectedUDSCode.Select(x => String.Format("'{0}'", x.Replace("'", "''"))).ToList();
                Udsstr = String.Join(",", UDSSPlit);             
                var nMode = 0;
                // nMode is 22 when a combo client exists and select-client is ticked, and then
                // only that raw code is sent. Otherwise it is 1 with alphabetic selection on, else
                // 0.
                if (!string.IsNullOrWhiteSpace(ccboCbcode.Text) && (ReportClientDematConf.chkSelectClient.IsChecked == true))
                {
                    Udsstr = ccboCbcode.Text;
                    nMode = 22;//Select Selected client code from grid
                }
                else
                    nMode = (ReportClientDematConf.chkAlphaSel.IsChecked == true) ? 1 : 0;

                // OutputIndex 2 and 4 go to the report service with pdf set; other indexes go to
                // the query service for direct printing.
                if (_PrintOptionsSC.OutputIndex == 2 || _PrintOptionsSC.OutputIndex == 4)
                {
                    pdf = true;
                    if (_PrintOptionsSC.OutputIndex == 4)
                    {
                     
                        // Index 4 switches to the status tab, resets the status view and starts
                        // its timer before the request.
                        StockRegTab.SelectedTabIndex = 1;
                        DuplexExpStatus.IntializeValue();
                        DuplexExpStatus.gceBranchName.Visible = false;
                        DuplexExpStatus.grSendStatus.ItemsSource = null;
                        DuplexExpStatus.myFlipper.StartTimer();
                    }
                    _ReportProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportProxy.getExportdematCompleted += new EventHandler<FenraTo.ReportDataProxy.getExportdematCompletedEventArgs>(_ReportProxy_getExportdematCompleted);
                    _ReportProxy.getExportdematAsync(cboDataCrt.Text, dtxtFrom.DateTime, dtxtTo.DateTime, (chkInclBenef.IsChecked) == true ? 1 : 0.IntParseSafe(), (chkExch.IsChecked) == true ? 0 : 1, (chkExch.IsChecked) == true ? "" : cboExchange.cboExchange.Text.Replace(";", ","), (ReportClientDematConf.chkConfStatem.IsChecked) == true ? 1 : 0, _PrintOptionsSC.OutputIndex, lnCopy, ReportClientDematConf.ctxtFilename.Text, ReportClientDematConf.ctxtAlphaSelFrom.Text, ReportClientDematConf.ctxtAlphaSelTo.Text, ReportClientDematConf.ctxtClientFrom.Text, ReportClientDematConf.ctxtClientTo.Text, Udsstr, (ReportClientDematConf.rdAlpha.IsChecked) == true ? 1 : 0, (ReportClientDematConf.rdRange.IsChecked) == true ? 1 : 0, (ReportClientDematConf.rdUds.IsChecked) == true ? 1 : 0, (ReportClientDematConf.chkEntAcc.IsChecked) == true ? 1 : 0, nMode, 0, pdf);
                }
                else
                {
                    // Same criteria without the pdf flag; the reply is handled by
                    // _proxyQueryData_getDosdemattransactionCompleted.
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.getDosdemattransactionCompleted += new EventHandler<getDosdemattransactionCompletedEventArgs>(_proxyQueryData_getDosdemattransactionCompleted);
                    _proxyQueryData.getDosdemattransactionAsync(cboDataCrt.Text, dtxtFrom.DateTime, dtxtTo.DateTime, (chkInclBenef.IsChecked) == true ? 1 : 0.IntParseSafe(), (chkExch.IsChecked) == true ? 0 : 1, (chkExch.IsChecked) == true ? "" : cboExchange.cboExchange.Text.Replace(";", ","), (ReportClientDematConf.chkConfStatem.IsChecked) == true ? 1 : 0, _PrintOptionsSC.OutputIndex, lnCopy, ReportClientDematConf.ctxtFilename.Text, ReportClientDematConf.ctxtAlphaSelFrom.Text, ReportClientDematConf.ctxtAlphaSelTo.Text, ReportClientDematConf.ctxtClientFrom.Text, ReportClientDematConf.ctxtClientTo.Text, Udsstr, (ReportClientDematConf.rdAlpha.IsChecked) == true ? 1 : 0, (ReportClientDematConf.rdRange.IsChecked) == true ? 1 : 0, (ReportClientDematConf.rdUds.IsChecked) == true ? 1 : 0, (ReportClientDematConf.chkEntAcc.IsChecked) == true ? 1 : 0, nMode);
                }
            }
        }

        void _ReportProxy_getExportdematCompleted(object sender, getExportdematCompletedEventArgs e)
        {
            // The branch depends on OutputIndex and SendEmail: index 2 from the print dialog
            // builds a preview report, while Email and every other index take the mail and export
            // branch.
            IsLoading = false;
            _ReportProxy.getExportdematCompleted -= new EventHandler<getExportdematCompletedEventArgs>(_ReportProxy_getExportdematCompleted);
            _mListContainer = null;
            if (_PrintOptionsSC.OutputIndex == 2 && !SendEmail)
            {
                if (!DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    return;
                // An empty first output entry means the server produced nothing.
                if (string.IsNullOrEmpty(e.p_OutputType[0]))
                {
                    MessageHelper.Show("No Data Found", "No Data");
                    return;
                }
                // The first output entry is a server path; only its file name is used to download
                // and name the local copy.
                string fileName = Path.GetFileName(e.p_OutputType[0]);

                if (!string.IsNullOrWhiteSpace(fileName))
                {
                    // DownloadFile is called synchronously on the proxy.
                    clsZipFile _loZipFile = _ReportProxy.DownloadFile(fileName);
                    if (_loZipFile != null)
                    {
                        DeCompressor.UnZipFile(_loZipFile, ".txt", false);
                        // Renames the unzipped file from its zip name, ".txt" replaced by ".zip",
                        // to the served file name, both under the download folder.
                        File.Move(bllBase.getDownloadPath() +
                            _loZipFile.ZipName.Replace(".txt", ".zip"),
                            bllBase.getDownloadPath() + fileName);
                    }
                }
                // Two firm numbers select the alternate report class. Both branches set the same
                // parameters.
                if (CurrentCompany.Firmnumber == "FIN-000001" || CurrentCompany.Firmnumber == "MAG-000001")
                {
                    FenraTo.Web.Reports.PoolDematConf_Galvinia report = new FenraTo.Web.Reports.PoolDematConf_Galvinia();
                    var parts = cboExchange.cboExchange.Text.Split(';');
                    // Lists at most three exchanges: "A;B" shows as "A,B", and "A;B;C;D" as "A, B,
                    // C...". With All ticked the text is "All ".
                    report.Parameters["tcbexchange"].Value = chkExch.IsChecked == true ? "All " : parts.Count() <= 3 ? cboExchange.cboExchange.Text.Replace(";", ",") : parts[0] + ", " + parts[1] + ", " + parts[2] + "...";
                    report.Parameters["tlrundate"].Value = true;
                    report.Parameters["tlruntime"].Value = true;
                    report.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["tdFromdate"].Value = dtxtFrom.DateTime;
                    report.Parameters["tdTodate"].Value = dtxtTo.DateTime;
                    report.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + ", " + CurrentCompany.address2;
                    // The third output entry fills ExchangeSebiNo. IsBenHolding is true only when
                    // the second entry is exactly "true", so "True" gives false.
                    report.Parameters["ExchangeSebiNo"].Value = e.p_OutputType[2];
                    report.Parameters["IsBenHolding"].Value = (e.p_OutputType[1]) == "true" ? true : false;
                    report.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                    report.Parameters["tnShowAuthorizedSignatory"].Value = ReportClientDematConf.chkConfStatem.IsChecked == true ? "1" : "0";
                    report.Parameters["moFile"].Value = fileName;
                    // The report is handed to ReportModel together with this control; _rptModel is
                    // not used again here.
                    ReportModel _rptModel = new ReportModel(report, this);
                }
                else
                {
                    FenraTo.Web.Reports.PoolDematConf report = new FenraTo.Web.Reports.PoolDematConf();
                    var parts = cboExchange.cboExchange.Text.Split(';');
                    report.Parameters["tcbexchange"].Value = chkExch.IsChecked == true ? "All " : parts.Count() <= 3 ? cboExchange.cboExchange.Text.Replace(";", ",") : parts[0] + ", " + parts[1] + ", " + parts[2] + "...";
                    report.Parameters["tlrundate"].Value = true;
                    report.Parameters["tlruntime"].Value = true;
                    report.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["tdFromdate"].Value = dtxtFrom.DateTime;
                    report.Parameters["tdTodate"].Value = dtxtTo.DateTime;
                    report.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + ", " + CurrentCompany.address2;
                    report.Parameters["ExchangeSebiNo"].Value = e.p_OutputType[2];
                    report.Parameters["IsBenHolding"].Value = (e.p_OutputType[1]) == "true" ? true : false;
                    report.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                    report.Parameters["tnShowAuthorizedSignatory"].Value = ReportClientDematConf.chkConfStatem.IsChecked == true ? "1" : "0";
                    report.Parameters["moFile"].Value = fileName;
                    ReportModel _rptModel = new ReportModel(report, this);
                }
            }
            else // For Mail and Export
            {
                // The export reply's container 0 holds the email log rows that the progress run
                // reports against.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null && DeCompressor.Execute<List<ListContainer>>(e.Result, out _mListContainer, true))
                {
                    mlist  = DeCompressor.Execute<List<Model.EmailLogGrid>>(_mListContainer[0].ListItem, "");
                    if (string.IsNullOrEmpty(e.p_OutputType[0]))
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                    if (mlist != null && mlist.Count > 0)
                    {
                        // Only export index 4 or the Email button starts the progress run. The
                        // status grid is set up for export, not for mail.
                        if (_PrintOptionsSC.OutputIndex == 4 || SendEmail)
                        {
                            if (!SendEmail)
                            {
                                DuplexExpStatus.IntializeGrid(mlist);
                                DuplexExpStatus.gceBranchName.Visible = false;
                            }
                            IsLoading = true;
                            _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                            var parts = cboExchange.cboExchange.Text.Split(';');
                            // Same three-exchange shortening as the preview report.
                            var exchData = chkExch.IsChecked == true ? "All " : parts.Count() <= 3 ? cboExchange.cboExchange.Text.Replace(";", ",") : parts[0] + ", " + parts[1] + ", " + parts[2] + "...";
                            _loReportProgressServiceClient.getWindowRptdemattransCompleted += new EventHandler<FenraTo.ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs>(_loReportProgressServiceClient_getWindowRptdemattransCompleted);
                            _loReportProgressServiceClient.getWindowRptdemattransAsync(
                                exchData, dtxtFrom.DateTime, dtxtTo.DateTime,
                                (ReportClientDematConf.chkConfStatem.IsChecked) == true ? 1 : 0,
                                e.p_OutputType[0], e.p_OutputType[1], e.p_OutputType[2], SendEmail);
                            // Progress counts update the status grid until the status view raises
                            // PDFCompleted, which detaches this handler; Dispose also detaches it.
                            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                            DuplexExpStatus.PDFCompleted += (s1, e1) =>
                            {
                                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                            };
                        }                       
                    }
                }
            }
        }

        void _loReportProgressServiceClient_getWindowRptdemattransCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs e)
        {
            // Mail runs open the send-mail form. For other runs this handler only clears the
            // loading flag and reports any error.
            _loReportProgressServiceClient.getWindowRptdemattransCompleted -=
                new EventHandler<FenraTo.ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs>
                    (_loReportProgressServiceClient_getWindowRptdemattransCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                try
                {
                    if (SendEmail)
                    {
                        _emailParam = new Model.EmailParameter();
                        // Addresses come from the client whose trimmed code matches the combo,
                        // falling back to the first loaded client.
                        var loClient = _clientList.FirstOrDefault(x => x.OOWNCODE.Trim() == ccboCbcode.Text.Trim()) ?? _clientList.First();
                        _emailParam.ToAddress = loClient.TOMailAddress;
                        _emailParam.CcAddress = loClient.CCMailAddress;
                        _emailParam.BccAddress = loClient.BCCMailAddress;
                        _emailParam.AttachmentPath = e.Emailfilepath;
                        // Subject names the From and To dates in dd/MM/yyyy, attaching the file
                        // path the progress run returned.
                        _emailParam.Subject = string.Format("Collateral Demat Confirmation Form: " + dtxtFrom.DateTime.ToString("dd/MM/yyyy") + " To " + dtxtTo.DateTime.ToString("dd/MM/yyyy"));
                        _window = new BaseDXWindow
                        {
                            IsSizable = false,
                            KeepPosition = false,
                            VerticalAlignment = System.Windows.VerticalAlignment.Center,
                            HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                            Title = "Send Email",
                        };
                        objSendMailForm = new FenraTo.Common.SendEmailOptions(_emailParam, _window);
                        _window.Content = objSendMailForm;
                        _window.ShowDialog();
                        // Reset only after the modal send-mail window closes.
                        SendEmail = false;
                    }
                    else
                    {
                        IsLoading = false;
                        DeCompressor.ErrorHandle(e.Error, "", null, "");
                    }
                }
                catch (Exception loex)
                {
                    // Any exception while preparing or showing the mail form is shown as a
                    // message.
                    MessageHelper.Show(loex.Message, "Error");
                }
            }            
        }

        void _loReportProgressServiceClient_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // Turns each status payload into ReportStatus rows. For each row it updates every
            // mlist entry with the same trimmed client code, then pushes the list to the status
            // view.
            StartLoadingPanel("Loading");
            ReportStatusByre objReportStatus = e.ReportStatusn;
            List<ReportStatus> _ClientDetails = (List<ReportStatus>)Serialization.Server.Deserialize(objReportStatus.ClientDetails);
            foreach (ReportStatus item in _ClientDetails)
            {
                mlist.Select(Y => Y).Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).ToList().ForEach(Z =>
                {
                    Z.CSENDSTATUS = item.Status;
                    Z.ErrorDescription = item.ErrorDescription;
                    Z.FILENAME = item.FileName;
                    Z.FILELOCATION = item.FileLocation;
                });
                DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");
            }
        }

        void dwnldEng_DownloadFileCompleted(string DownloadFile)
        {
            // Detaches itself from dwnldEng before clearing the loading flag and confirming the
            // download.
            dwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
            IsLoading = false;
            MessageHelper.Show("File Downloaded Successfully");
        }

        #endregion

        #region Search Events

        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // Each search button sends a name filter, and the caption decides it.
            _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
            lcFilter = string.Empty;
            lcFilter = ((ContentControl)sender).Content.ToString();
            tcMainstring = string.Empty;

            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                // "All" sends no filter. "0-9" keeps names whose first character code is outside
                // 65 to 90, that is, not an upper-case A to Z. Any other caption, such as "B",
                // sends " And fibsacct like 'B%' " with quotes doubled. "Confirm" sends nothing.
                if (lcFilter == "All")
                    tcMainstring = "";
                else if (lcFilter == "0-9")
                    tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                else
                    tcMainstring = tcMainstring + " And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";

                _proxyQueryData.getDematClientListCompleted += new EventHandler<getDematClientListCompletedEventArgs>(_proxyQueryData_getDematClientListCompleted);
                _proxyQueryData.getDematClientListAsync(tcMainstring, string.Empty, "Search");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
            // Refresh sends the unfiltered list request, the same as All.
            if (lcFilter == "Refresh")
            {
                tcMainstring = string.Empty;

                _proxyQueryData.getDematClientListCompleted += new EventHandler<getDematClientListCompletedEventArgs>(_proxyQueryData_getDematClientListCompleted);
                _proxyQueryData.getDematClientListAsync(tcMainstring, string.Empty, "Search");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }

        void mSearchBox_Closed(object sender, EventArgs e)
        {
            // Detaches all three handlers and reattaches SearchDone, so only SearchDone stays
            // attached to the closed window.
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        void mSearchBox_SearchDone(bool completedWork)
        {
            // Range mode uses the current grid row. The first pick fills From; later picks fill To
            // when they sort at or after From, and otherwise show a message and clear To.
            if (completedWork)
            {
                if (ReportClientDematConf.rdRange.IsChecked == true)
                {
                    getClientlisttable _ClientMaster = mSearchBox.GridControl.CurrentItem as getClientlisttable;
                    if (_ClientMaster != null)
                    {
                        loSelectedList.Add(_ClientMaster);
                        if (ReportClientDematConf.rdRange.IsChecked == true)
                        {
                            if (ReportClientDematConf.ctxtClientFrom.Text == string.Empty)
                            {
                                ReportClientDematConf.ctxtClientFrom.Text = _ClientMaster.FIBSACCT;
                            }
                            else if (ReportClientDematConf.ctxtClientFrom.Text != string.Empty)
                            {
                                if (string.Compare(ReportClientDematConf.ctxtClientFrom.Text, _ClientMaster.FIBSACCT) > 0)
                                {
                                    MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                    ReportClientDematConf.ctxtClientTo.Text = string.Empty;
                                }
                                else
                                {
                                    ReportClientDematConf.ctxtClientTo.Text = _ClientMaster.FIBSACCT;
                                }
                            }
                        }
                    }
                }
                // UDS mode appends the ticked codes to the existing text. "C1" plus picks C2 and
                // C3 becomes "C1,C2,C3", and "C1" with no picks stays "C1".
                if (ReportClientDematConf.rdUds.IsChecked == true)
                {
                    SelectedText = ReportClientDematConf.ctxtUdsSel.Text + (ReportClientDematConf.ctxtUdsSel.Text.Trim() == string.Empty ? string.Empty : ",");
                    loSelectedList = new List<Model.getClientlisttable> { };
                    // The window's selected items are grouped per key; every group's items are
                    // collected before filtering on NSelect.
                    for (short i = 0; i < mSearchBox.molSelectedItems.Count; i++)
                    {
                        KeyValuePair<string, object> mlentry = mSearchBox.molSelectedItems.ElementAt(i);
                        foreach (object item in (mlentry.Value as IList<object>))
                        {
                            loSelectedList.Add(item as Model.getClientlisttable);
                        }
                    }
                    foreach (Model.getClientlisttable _searchList in loSelectedList)
                    {
                        if (_searchList.NSelect == true)
                        {
                            SelectedText = SelectedText + _searchList.OOWNCODE + ",";
                        }
                    }
                    // Drops the trailing comma; with no existing text and no picks, the text is
                    // left unchanged.
                    if (SelectedText.Length > 0)
                    {
                        ReportClientDematConf.ctxtUdsSel.Text = SelectedText.Substring(0, SelectedText.Length - 1);
                    }
                }
            }
            // Hides rather than closes the window and detaches its search-button handler.
            mSearchBox.Hide();
            completedWork = false;
            mSearchBox.DataContext = null;
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            // Lets the next PrintClick build a new window.
            dxWindow = null;
        }

        #endregion

        #region Control Events

        private void ActionControl_PagerIndexChanged(object sender, int e)
        {
            // Pager moves reload the client at that record number.
            SetControlAccCounter(e);
        }

        private void chkEntireClient_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Unticking entire client loads the branch list; ticking it again loads nothing.
            if (Convert.ToBoolean(e.NewValue) == false)
            {
                IsLoading = true;
                proxy = ServiceFactory.CreateMasterClient();
                proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                proxy.GetGlobalSelectionDetailsAsync("Branch","Branch");
            }
        }

        private void lookupFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Shows the ticked family codes comma-joined. With none ticked, it ticks all families,
            // which clears the lookup through chkEdit_EditValueChanged.
            if (lookupFamily.ItemsSource == null)
                return;
            List<GetFamilyMaster> listFamilies = lookupFamily.ItemsSource as List<GetFamilyMaster>;
            String selectedText = string.Join(",", listFamilies.Where<GetFamilyMaster>(x => x.NSelect == true).Select<GetFamilyMaster, string>(y => y.OOWNCODE).ToArray<string>());
            lookupFamily.Text = selectedText;
            if (selectedText == string.Empty)
                chkFamilySelection.IsChecked = true;
        }

        private void lookupSubFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same as the family popup, for subfamilies and the subgroup box.
            if (lookupSubFamily.ItemsSource == null)
                return;
            List<GetSubfamily> listFamilies = lookupSubFamily.ItemsSource as List<GetSubfamily>;
            selectedSubFamily = string.Join(",", listFamilies.Where<GetSubfamily>(x => x.NSelect == true).Select<GetSubfamily, string>(y => y.OOWNCODE).ToArray<string>());
            lookupSubFamily.Text = selectedSubFamily;
            if (selectedSubFamily == string.Empty)
                chkSubGroupSelection.IsChecked = true;
        }

        private void lcBrancCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Shows the ticked branch codes, then re-narrows both group lookups. With none ticked,
            // it ticks all branches.
            if (lcBrancCode.ItemsSource == null)
                return;
            List<GetBranchMaster> listFamilies = lcBrancCode.ItemsSource as List<GetBranchMaster>;
            selectedBranch = string.Join(",", listFamilies.Where<GetBranchMaster>(x => x.NSelect == true).Select<GetBranchMaster, string>(y => y.BRANCHCODE).ToArray<string>());
            lcBrancCode.Text = selectedBranch;
            checkForBranchFilter("");
            if (selectedBranch == string.Empty)
                chkBranchSelection.IsChecked = true;
        }

        private void chkEdit_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            CheckEdit chkSender = sender as CheckEdit;
            // Ticking an all box clears that selection. For branches, the list is rebuilt unticked
            // and the group lookups are re-narrowed; for family and subfamily, the lookup and
            // cached list are emptied.
            if (Convert.ToBoolean(e.NewValue) == true)
            {
                if (chkSender == chkBranchSelection)
                {
                    List<GetBranchMaster> listFamilies = lcBrancCode.ItemsSource as List<GetBranchMaster>;
                    lcBrancCode.Text = string.Empty;

                    listFamilies = listFamilies.Select(branch => new GetBranchMaster
                    {
                        NSelect = false,
                        BRANCHCODE = branch.BRANCHCODE,
                        BRANCHNAME = branch.BRANCHNAME,
                        CROCODE = branch.CROCODE,
                        CRONAME = branch.CRONAME,
                        CZOCODE = branch.CZOCODE,
                        CZONAME = branch.CZONAME
                    }).ToList();
                    lcBrancCode.ItemsSource = listFamilies;
                    checkForBranchFilter("");
                }
                else if (chkSender == chkFamilySelection)
                {
                    lookupFamily.ItemsSource = null;
                    lookupFamily.Text = string.Empty;
                    _listFamily.Clear();
                }
                else if (chkSender == chkSubGroupSelection)
                {
                    lookupSubFamily.Text = string.Empty;
                    lookupSubFamily.ItemsSource = null;
                    _listSubFamily.Clear();
                }
            }
            else
            {
                // Unticking loads that group from the master service. Family and subfamily are
                // exclusive: unticking one ticks the other's all box, so at most one of them
                // narrows at a time.
                selectionCriteria = string.Empty;
                if (chkSender == chkFamilySelection)
                {
                    selectionCriteria = "Family";
                    chkSubGroupSelection.IsChecked = true;
                    lookupFamily.Text = "(Not Selected)";
                }
                else if (chkSender == chkBranchSelection)
                {
                    // Branch codes were already loaded when entire client was unticked, so only
                    // the placeholder is set.
                    lcBrancCode.Text = "(Not Selected)";
                }
                else if (chkSender == chkSubGroupSelection)
                {
                    selectionCriteria = "SubFamily";
                    lookupSubFamily.Text = "(Not Selected)";
                    chkFamilySelection.IsChecked = true;
                }
                if (!string.IsNullOrEmpty(selectionCriteria))
                {
                    IsLoading = true;
                    proxy = ServiceFactory.CreateMasterClient();
                    proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                    proxy.GetGlobalSelectionDetailsAsync(selectionCriteria, selectionCriteria);
                }
            }
        }

        private void ccboCbcode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Ignores text-only edits that leave no item selected.
            if (ccboCbcode.SelectedIndex != -1)
            {
                clientNameFunc();
            }
        }

        private void chkExch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Ticking All disables the exchange picker; requests then send no exchange list.
            if (Convert.ToBoolean(e.NewValue) == true)
                cboExchange.IsEnabled = false;
            else
                cboExchange.IsEnabled = true;
        }

        private void cboSort_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Re-sorts the loaded clients whenever the sort choice changes.
            SortAccountList();
        }

        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // Looks the code up only when it differs from the last accepted one, with single
            // quotes doubled; the reply goes to the Lost branch.
            if (AccountCode != ctxtAccCode.Text.Trim())
            {
                GetClientDetails("and Ldfibs.OOWNCODE='" + ctxtAccCode.Text.Trim().Replace("'", "''") + "'", "Lost");
            }
        }

        #endregion

        #endregion

        #region IBaseControl implementation

        public string GetTitle()
        {
            // Title shown for this screen.
            return "Client Demat Details";
        }

        public Control DefaultFocusableControl
        {
            // Focus starts in the typed account code box.
            get { return ctxtAccCode; }
        }

        public void Dispose()
        {
            #region Abort and dispose services/events
            // Each open proxy is aborted and its completion handlers detached, so no handler of
            // this control stays attached to it.
            if (_ReportProxy != null)
            {
                _ReportProxy.Abort();
                _ReportProxy.getExportdematCompleted -= new EventHandler<FenraTo.ReportDataProxy.getExportdematCompletedEventArgs>(_ReportProxy_getExportdematCompleted);
                _ReportProxy = null;
            }

            if (proxy != null)
            {
                proxy.Abort();
                proxy.GetGlobalSelectionDetailsCompleted -= new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                proxy = null;
            }
            if (_proxyQueryData != null)
            {
                _proxyQueryData.Abort();
                _proxyQueryData.demattransactionCompleted -= new EventHandler<demattransactionCompletedEventArgs>(_proxyQueryData_demattransactionCompleted);
                _proxyQueryData.getDematClientCompleted -= new EventHandler<getDematClientCompletedEventArgs>(_proxyQueryData_getDematClientCompleted);
                _proxyQueryData.getDematClientListCompleted -= new EventHandler<getDematClientListCompletedEventArgs>(_proxyQueryData_getDematClientListCompleted);
                _proxyQueryData.getDosdemattransactionCompleted -= new EventHandler<getDosdemattransactionCompletedEventArgs>(_proxyQueryData_getDosdemattransactionCompleted);
                _proxyQueryData = null;
            }

            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.Abort();
                _loReportProgressServiceClient.getWindowRptdemattransCompleted -= new EventHandler<FenraTo.ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs>(_loReportProgressServiceClient_getWindowRptdemattransCompleted);
                // The static progress event is detached here too, since it lives beyond this
                // control.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                _loReportProgressServiceClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // The search window's three handlers are detached before it is dropped.
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox = null;
            }
           
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow = null;
            }
            
            // Control event handlers are detached and the references cleared so the released
            // controls hold no handler of this screen.
            if (chkEntireClient != null)
            {
                chkEntireClient.EditValueChanged -= new EditValueChangedEventHandler(chkEntireClient_EditValueChanged);
                chkEntireClient.Content = null;
                chkEntireClient = null;
            }
            if (chkBranchSelection != null)
            {
                chkBranchSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
                chkBranchSelection.Content = null;
                chkBranchSelection = null;
            }
            if (chkSubGroupSelection != null)
            {
                chkSubGroupSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
                chkSubGroupSelection.Content = null;
                chkSubGroupSelection = null;
            }
            if (chkFamilySelection != null)
            {
                chkFamilySelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
                chkFamilySelection.Content = null;
                chkFamilySelection = null;
            }
            if (lookupSubFamily != null)
            {
                lookupSubFamily.ItemsSource = null;
                lookupSubFamily.DataContext = null;
                lookupSubFamily.PopupClosed -= new ClosePopupEventHandler(lookupSubFamily_PopupClosed);
                lookupSubFamily = null;
            }
            if (lookupFamily != null)
            {
                lookupFamily.ItemsSource = null;
                lookupFamily.DataContext = null;
                lookupFamily.PopupClosed -= new ClosePopupEventHandler(lookupFamily_PopupClosed);
                lookupFamily = null;
            }
            if (chkExch != null)
            {
                chkExch.EditValueChanged -= new EditValueChangedEventHandler(chkExch_EditValueChanged);
                chkExch = null;
            }
            if (ctxtAccCode != null)
            {
                ctxtAccCode.LostFocus -= new System.Windows.RoutedEventHandler(ctxtAccCode_LostFocus);
                ctxtAccCode = null;
            }
            if (lcBrancCode != null)
            {
                lcBrancCode.PopupClosed -= new ClosePopupEventHandler(lcBrancCode_PopupClosed);
                lcBrancCode.ItemsSource = null;
                lcBrancCode = null;
            }
            if (ccboCbcode != null)
            {
                ccboCbcode.EditValueChanged -= new EditValueChangedEventHandler(ccboCbcode_EditValueChanged);
                ccboCbcode.ValueMember = null;
                ccboCbcode.DisplayMember = null;
                ccboCbcode.ItemsSource = null;
                ccboCbcode = null;
            }
            if (cboSort != null)
            {
                cboSort.SelectedIndexChanged -= new RoutedEventHandler(cboSort_SelectedIndexChanged);
                cboSort.ValueMember = null;
                cboSort.DisplayMember = null;
                cboSort.ItemsSource = null;
                cboSort = null;
            }
            if (myActionCtrl != null)
            {
                myActionCtrl.PagerIndexChanged -= new ActionControl.PageIndexhandler(ActionControl_PagerIndexChanged);
                myActionCtrl = null;
            }
            #endregion

            // Each list is emptied, then its field set to null.
            if (_listSubFamily != null) _listSubFamily.Clear(); _listSubFamily = null;
            if (_listFamily != null) _listFamily.Clear(); _listFamily = null;
            if (_listBranchMaster != null ) _listBranchMaster.Clear(); _listBranchMaster = null;
            if (_clientList != null) _clientList.Clear(); _clientList = null;
            if (_SortList != null) _SortList.Clear(); _SortList = null;
            if (_ClientDematDts != null) _ClientDematDts.Clear(); _ClientDematDts = null;
            if (_beneficiaryholding != null) _beneficiaryholding.Clear(); _beneficiaryholding = null;
            if (_DataCriteria != null) _DataCriteria.Clear(); _DataCriteria = null;
            if (loSelectedList != null) loSelectedList.Clear(); loSelectedList = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (ListGrid != null) ListGrid.Clear(); ListGrid = null;
            if (ListsheetNames != null) ListsheetNames.Clear(); ListsheetNames = null;
            if (listContainer != null) listContainer.Clear(); listContainer = null;
            if (_mListContainer != null) _mListContainer.Clear(); _mListContainer = null;
            _emailParam = null;
            if (mlist != null) mlist.Clear(); mlist = null;          
            lnColumnWidth = null;
            ReportClientDematConf = null;
           
            selectedBranch = null; 
            selectedFamily = null; 
            selectedSubFamily = null; 
            SelectedText = null; 
            selectionCriteria = null; 
            tcMainstring = null;
            Udsstr = null;
            AccountCode = null;           
            OptionCalledFor = null;
            strReoprtHeader = null;
            Udsstr = null;

            if (cboDataCrt != null)
            {
                cboDataCrt.ValueMember = null;
                cboDataCrt.DisplayMember = null;
                cboDataCrt.ItemsSource = null;
                cboDataCrt = null;
            }
            if (cboExchange != null)
            {
                cboExchange.ItemsSource = null;
                cboExchange = null;
            }
            generateCol = null;
            _PrintOptionsSC = null;
            ReportClientDematConf = null;
            dwnldEng = null;
          
            // Grid sources are cleared before the named controls are released.
            grdBentoClnt.ItemsSource = null;
            grdBentoClnt = null;
            grdGivToClient.ItemsSource = null;
            grdGivToClient = null;
            grdHoldDet.ItemsSource = null;
            grdHoldDet = null;
            grDirCcode = null;
            tabCtrl = null; 
            tabExport = null;
            TabGivToClient = null;
            btnOk = null;
            chkInclBenef = null;
            dtxtFrom = null;
            dtxtTo = null;
            DuplexExpStatus = null;
            grBooktyp = null;
            grBooktyp1 = null;
            grBooktyp2 = null;
            grBooktyp3 = null;
            grBooktyp4 = null;
            grBooktyp5 = null;
            grBooktyp6 = null;
            grCheq = null;
            grCheq1 = null;
            grCheq2 = null;
            grCheq3 = null;
            grCheq4 = null;
            grCheq5 = null;
            grCheq6 = null;
            grDirCcode1 = null;
            grDirCName = null;
            grDirCName1 = null;
            grDirCode3 = null;
            grDirCode4 = null;
            grDirCode5 = null;
            grDirCode6 = null;
            grDirName3 = null;
            grDirName4 = null;
            grDirName5 = null;
            grDirName6 = null;
            grDP1 = null;
            grDP3 = null;
            grDP4 = null;
            grDP5 = null;
            grDP6 = null;
            grdPayinFrmBen = null;
            grdPayoutToBen = null;
            grDpcode = null;
            grDpcode1 = null;
            grDpCode3 = null;
            grDpCode4 = null;
            grDpCode5 = null;
            grDpCode6 = null;
            grDpCode7 = null;
            grDPID = null;
            grDPID1 = null;
            grDpID3 = null;
            grDpID4 = null;
            grDpID5 = null;
            grDpID6 = null;
            grDpID7 = null;
            grdPoolToPool = null;
            grdRecFrmClient = null;
            grdSttlemetTrf = null;
            grFactor7 = null;
            grFactorValue7 = null;
            grGivQty1 = null;
            grGivQty2 = null;
            grGivQty3 = null;
            grGivQty5 = null;
            grGivQty6 = null;
            grHoldinBal7 = null;
            grIsin = null;
            grIsin1 = null;
            grIsin2 = null;
            grIsin3 = null;
            grIsin4 = null;
            grIsin5 = null;
            grIsin6 = null;
            grMarketRt7 = null;
            grNC = null;
            grNC1 = null;
            grNC2 = null;
            grNC3 = null;
            grNC4 = null;
            grNC5 = null;
            grNC6 = null;
            grpEntireClient = null;
            grRecQty = null;
            grRecQty2 = null;
            grRecQty4 = null;
            grScripCd = null;
            grScripCd1 = null;
            grScripCd2 = null;
            grScripCd3 = null;
            grScripCd4 = null;
            grScripCd5 = null;
            grScripCd6 = null;
            grScripCd7 = null;
            grSecName = null;
            grSecName1 = null;
            grSecName2 = null;
            grSecName3 = null;
            grSecName4 = null;
            grSecName5 = null;
            grSecName6 = null;
            grSecName7 = null;
            grTrfBooktype2 = null;
            grTrfdat = null;
            grTrfdat1 = null;
            grTrfdat2 = null;
            grTrfdat3 = null;
            grTrfdat4 = null;
            grTrfdat5 = null;
            grTrfdat6 = null;
            grTrfVallan2 = null;
            grVall = null;
            grVall1 = null;
            grVall2 = null;
            grVall3 = null;
            grVall4 = null;
            grVall5 = null;
            grVall6 = null;
            grVlueation7 = null;
            layoutItem2 = null;
            LayoutRoot = null;
            lygrpAccSelct = null;
            LySelctinCtr = null;
            ntxtFactoredValue = null;
            ntxtNetDifference = null;
            ntxtTotalShare = null;
            StockRegTab = null;
            TabBenToClient = null;
            TabHoldDet = null;
            TabPayinFrmBen = null;
            TabPayoutToBen = null;
            TabPoolToPool = null;
            TabReFrmClient = null;
            TabSttlemetTrf = null;
            tblTabBentoClnt = null;
            tblTabGibToClit = null;
            tblTabHoldDet = null;
            tblTabPayinFrmBen = null;
            tblTabPayoutToBen = null;
            tblTabPoolToPool = null;
            tblTabRecFrmClient = null;
            tblTabSttlemetTrf = null;
            txtAccName = null;
            // Finally drops the data context and the content tree.
            this.DataContext = null;
            this.Content = null;
        }

        #endregion
    }
}
