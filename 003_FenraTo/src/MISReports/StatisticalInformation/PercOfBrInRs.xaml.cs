/*
 * Drives a report screen that works in one of two modes, chosen by the option name given to the
 * constructor. The "brSEBIQtrlyR2800" mode has two result grids, separate financial and settlement
 * date ranges, a top-clients count and a file import. The default mode filters clients by branch,
 * region and zone over the financial-year dates. Both modes send their request through
 * ClientpiecomparisionAsync on a new MIS report client, and fill the grids in a completion handler
 * that first detaches itself and then drops replies from any client other than the current
 * mClient. Grid columns come from parallel pipe-delimited strings handed to SearchBox.Generate,
 * and Dispose aborts open clients, unhooks events and clears the screen's references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using AppControls;
using DevExpress.Xpf.Grid;
using System.Globalization;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid.Printing;
using System.ServiceModel;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.AddonProxy;
using FenraTo;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Core;

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for PercOfBrInRs.xaml
    /// </summary>
    public partial class PercOfBrInRs : IBaseControl
    {
        /// <summary>
        /// Client used for both the criteria load and the report requests. Each request replaces
        /// it, and the completion handlers compare their sender against it, so a reply from a
        /// replaced client is ignored.
        /// </summary>
        FenraTo.MISReportProxy.MISReportsServiceClient mClient = null;
        /// <summary>
        /// Client for the usage log written on each Excel export. Nothing waits on it, and its
        /// completion handler only detaches itself.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Branch, region and zone items bound to the three check-list combos. Each item's NSelect
        /// flag records whether it is ticked, and the PopupClosed handlers turn those flags into
        /// the combo text that Refresh_Click sends. All three stay null in the SEBI mode, because
        /// that mode never loads criteria.
        /// </summary>
        List<Model.GetBranchMaster> lstBranch = null;
        List<Model.GetRegionMaster> lstRegion = null;
        List<Model.GetZonalMaster> lstZone = null;
        /// <summary>
        /// Result rows of the default mode, read straight from the report reply.
        /// </summary>
        List<Model.LienFundSC> lstClientDetails = null;
        List<AppControls.tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Containers from the criteria reply: index 0 holds branches, 1 holds regions and 2 holds
        /// zones.
        /// </summary>
        List<Model.ListContainer> lstCont = null;
        SearchBox grColumnGen = null;
        /// <summary>
        /// Filter strings passed to the report service. An empty string means the matching All
        /// check box is ticked.
        /// </summary>
        string strBranch = string.Empty;
        string strZone = string.Empty;
        string strRegion = string.Empty;
        /// <summary>
        /// Export file name and header. Excel_Click builds them and clears them again after the
        /// export.
        /// </summary>
        string lcFileName = string.Empty;
        string lcHeader = string.Empty;
        string rslt = string.Empty;
        /// <summary>
        /// Parallel pipe-delimited column specs for SearchBox.Generate. Position n of each of the
        /// six strings describes the same grid column, so adding a column means adding one entry to
        /// every string at the same position.
        /// </summary>
        string lcFileHeader = string.Empty;
        string lcFieldNames = string.Empty;
        string lnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcVisible = string.Empty;
        string lcColSumm = string.Empty;
        /// <summary>
        /// Rows for the two SEBI grids, taken from the first and second containers of the reply.
        /// </summary>
        List<Model.ModSebiFlushoutInspec> lstSebi = null;
        List<Model.ModSebiFlushoutInspec> lstSebi1 = null;
        /// <summary>
        /// Mode selector, set once in the constructor. The value "brSEBIQtrlyR2800" switches the
        /// screen to the SEBI layout; any other value gives the branch-turnover layout.
        /// </summary>
        string _Option = string.Empty;
        /// <summary>
        /// Name of the last imported file, sent with both kinds of report request. It stays empty
        /// until a file is picked in the import dialog.
        /// </summary>
        string tcClientfile = string.Empty;

        public PercOfBrInRs(string OptionName)
        {
            _Option = OptionName;
            // InitializeComponent must run before any named control is touched. _Option is set
            // first because GridColumnGenerator and the branches below read it.
            InitializeComponent();
            _CurrActionControl = ActControl;
            ActionFunction();
            GridColumnGenerator();
            ShortCutBind();


            // SEBI mode builds the second grid's columns, hides the branch, region and zone
            // filters, and seeds both date pairs from the company's financial year and settlement
            // period strings.
            if (_Option == "brSEBIQtrlyR2800")
            {
                txtTopClients.Text = "100";
                GridColumnGenerator1();
                lygBranch.Visibility = lygSele.Visibility = lyZone.Visibility = lyRegion.Visibility = System.Windows.Visibility.Hidden;
                lygSEBIRpt.Visibility = System.Windows.Visibility.Visible;
                lystrkprice.Visibility = Visibility.Hidden;
                // Each company string is cut to its first ten characters and read as dd/MM/yyyy
                // with the en-GB culture, so any time part after the date is ignored. A string
                // shorter than ten characters throws, and so does one in another order.
                dtStartFinDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEndFinDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtStartSettDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEndSettDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                grVwPercOfBr.ReportCode = "999";
                grVwPercOfBr2.ReportCode = "1000";
                ActControl.ShowImport = true;
            }
            else
            {
                // The default mode uses the single grid only, so the tabs and the second grid are
                // hidden.
                grConPercOfBr.Margin = new Thickness(-12, -12, -12, -12);
                Tab1.Visibility = Tab2.Visibility = Visibility.Hidden;
                grConPercOfBr2.Visibility = Visibility.Hidden;
                // The date editors start disabled, which matches the state
                // chkEntireDate_EditValueChanged gives for a ticked Entire Date box. They hold the
                // financial-year bounds set below.
                deStartDate.IsEnabled = false;
                deEndDate.IsEnabled = false;
                // Starts the asynchronous load of the branch, region and zone lists. Those lists
                // stay null until mClient_getAllCriDetailsCompleted runs.
                getCriteriaDetails();
                deStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
        }

        /// <summary>
        /// Routes the shared action bar's Excel, Refresh, Info and Import buttons to this screen.
        /// Each callback returns true.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
            ActControl.ImportFunc = new Func<bool>(CommandImport);
        }

        /// <summary>
        /// Fills the shortcut help grid with the Excel and Refresh key hints. The list field is
        /// cleared right after FillGrid and is not used again.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        private bool Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Lets the user pick a file and starts its upload. The chosen name is stored in
        /// tcClientfile at once, so the next Refresh sends it whether or not the upload has
        /// finished. Cancelling the dialog leaves tcClientfile unchanged.
        /// </summary>
        private bool CommandImport()
        {
           
            Microsoft.Win32.OpenFileDialog ofd = new Microsoft.Win32.OpenFileDialog();
            bool? result = ofd.ShowDialog();
            if (result.GetValueOrDefault() == true)
            {

                // A fresh UploadControl is made for each import, so its error and completion
                // handlers are attached to a new instance every time.
                UploadControl UploadCtrl = new UploadControl();
                tcClientfile = this.UploadFile(new System.IO.FileInfo(ofd.FileName), System.IO.Path.GetFileName(ofd.FileName), UploadCtrl, "btnPath1", "TCEXCHMARGINFILE_1");
            }
            return true;
        }

        /// <summary>
        /// Queues one file on the given upload control, points the control at the upload handler
        /// beside the service, and starts the upload. The returned name does not depend on how the
        /// upload ends; failures show up only through UploadError.
        /// </summary>
        public string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton, string Col = "TCEXCHMARGINFILE")
        {
            UploadProgressBar.Items.Clear();
            System.IO.Stream fileStream = null;
            // The read stream is handed to the upload item and is not closed here.
            fileStream = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, fileStream, null));
            // The handler URI is the app's service URL with "/service1.svc" replaced, so
            // ".../service1.svc" becomes ".../UploadHandler.ashx". The replace is case-sensitive,
            // so a URL without that exact text is used unchanged.
            UploadProgressBar.WebHandlerUri = new Uri((Application.Current as App).Current_Url.Replace("/service1.svc", "/UploadHandler.ashx"));
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            // IsLoading stays on until FileUploadCompleted fires.
            this.IsLoading = true;
            UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);


            // Returns the bare file name only, never the folder path.
            return System.IO.Path.GetFileName(vFileInfo.Name);

        }

        /// <summary>
        /// An upload failure is only reported to the user.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            this.IsLoading = false;

        }


   
        /// <summary>
        /// Clears the filter strings, builds the request for the current mode and sends it
        /// asynchronously. Results arrive in one of the two Clientpiecomparision completion
        /// handlers. The method always returns true, even when validation stops the request.
        /// </summary>
        private bool Refresh_Click()
        {
            strBranch = string.Empty; strZone = string.Empty; strRegion = string.Empty;
            if (_Option == "brSEBIQtrlyR2800")
            {
                // Each date editor's value is turned into text with the current culture, cut to
                // ten characters and re-read as dd/MM/yyyy. This yields the date without its time
                // only when the culture prints dates in that day-first form.
                DateTime tcStartSetal = DateTime.ParseExact(Convert.ToString(dtStartSettDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime tcEndSetal = DateTime.ParseExact(Convert.ToString(dtEndSettDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime tcStartFin = DateTime.ParseExact(Convert.ToString(dtStartFinDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime tcEndFin = DateTime.ParseExact(Convert.ToString(dtEndFinDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                int lnTopClients;
                // Only an integer is required here. The 100 to 50000 range is checked in
                // txtTopClients_Validate when the box loses focus.
                if (!int.TryParse(txtTopClients.Text, out lnTopClients))
                {
                    MessageHelper.Show("Please insert value between 100 to 50000", "Message", txtTopClients);
                    return true;
                }
                this.IsLoading = true;
                // Both grids are emptied first, so old rows are not shown while the reply is
                // pending.
                grConPercOfBr.ItemsSource = grConPercOfBr2.ItemsSource = null;
                // A new client is made for each request. The older client may still deliver a
                // reply, but its handler drops it because that client is no longer mClient.
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.ClientpiecomparisionCompleted += new EventHandler<FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs>(mClient_ClientpiecomparisionCompleted1);
                // For the SEBI request, the branch, region and zone filter arguments are zeros and
                // empty strings. The financial and settlement ranges travel separately, and the
                // top-clients count and imported file name are passed along.
                mClient.ClientpiecomparisionAsync(tcStartFin, tcEndFin, 0, 0, "", 0, "", 0, "", tcStartSetal, tcEndSetal, _Option, lnTopClients, tcClientfile);
            }
            else
            {
                DateTime tcStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime tcEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Convert.ToInt16 on the nullable IsChecked gives 1 for ticked and 0 for unticked
                // or indeterminate. For example, a ticked Branch box sends flag 1 with an empty
                // branch string.
                if (Convert.ToInt16(chkBranch.IsChecked) == 1)
                    strBranch = string.Empty;
                else
                    strBranch = cboBranch.Text;

                if (Convert.ToInt16(chkRegion.IsChecked) == 1)
                    strRegion = string.Empty;
                else
                    strRegion = cboRegion.Text;

                if (Convert.ToInt16(chkZone.IsChecked) == 1)
                    strZone = string.Empty;
                else
                    strZone = cboZone.Text;

                // A filter whose combo still reads "(Not Selected)" blocks the request. The checks
                // use the combo text, not the NSelect flags, and run in the order branch, zone,
                // region, so only the first unmet one is reported.
                if (cboBranch.Text.Contains("(Not Selected)"))
                    MessageHelper.Show("Please select at least one Branch", "", cboBranch);
                else if (cboZone.Text.Contains("(Not Selected)"))
                    MessageHelper.Show("Please select at least one Zone", "", cboZone);
                else if (cboRegion.Text.Contains("(Not Selected)"))
                    MessageHelper.Show("Please select at least one Region", "", cboRegion);
                else
                {
                    this.IsLoading = true;
                    grConPercOfBr.ItemsSource = null;
                    mClient = ServiceFactory.CreateMISReportsClient();
                    mClient.ClientpiecomparisionCompleted += new EventHandler<FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs>(mClient_ClientpiecomparisionCompleted);
                    // For the default request, the same start and end dates fill both the
                    // financial and the settlement date arguments, and the top-clients count is 0.
                    mClient.ClientpiecomparisionAsync(tcStart, tcEnd, Convert.ToInt16(chkOnlyPremium.IsChecked), Convert.ToInt16(chkBranch.IsChecked), strBranch, Convert.ToInt16(chkRegion.IsChecked), strRegion, Convert.ToInt16(chkZone.IsChecked), strZone, tcStart, tcEnd, _Option, 0, tcClientfile);
                }
            }
            return true;
        }

        /// <summary>
        /// Handles completion of the SEBI request. It detaches itself from the sending client
        /// first, then ignores replies from any client other than the current mClient. The reply
        /// must hold at least two containers: index 0 feeds the first grid and index 1 feeds the
        /// second. Any exception, including a missing container, is written to the error log rather
        /// than thrown.
        /// </summary>
        void mClient_ClientpiecomparisionCompleted1(object sender, FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs e)
        {
            try
            {
                ((FenraTo.MISReportProxy.MISReportsServiceClient)sender).ClientpiecomparisionCompleted -= new EventHandler<FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs>(mClient_ClientpiecomparisionCompleted1);
                if (!ReferenceEquals(sender, mClient)) return;
                List<Model.ListContainer> cont = new List<Model.ListContainer>();
                lstSebi = new List<Model.ModSebiFlushoutInspec>();
                lstSebi1 = new List<Model.ModSebiFlushoutInspec>();
                // The busy state ends before the result is checked, so it also ends when the call
                // failed.
                this.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out cont, true))
                {
                    lstSebi = DeCompressor.Execute<List<Model.ModSebiFlushoutInspec>>(cont[0].ListItem);
                    lstSebi1 = DeCompressor.Execute<List<Model.ModSebiFlushoutInspec>>(cont[1].ListItem);

                    // A null or empty list leaves its grid empty and shows no message. The filter
                    // panel collapses only when the first grid gets rows.
                    if (lstSebi != null && lstSebi.Count > 0)
                    {
                        grConPercOfBr.ItemsSource = lstSebi;
                        grpSelect.IsCollapsed = true;
                    }
                    if (lstSebi1 != null && lstSebi1.Count > 0)
                    {
                        grConPercOfBr2.ItemsSource = lstSebi1;
                    }
                }
            }
            catch (Exception ex1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex1.Message, ex1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Logs the export through the option history service, builds the file name and header from
        /// the current mode's dates, then exports the first grid. In SEBI mode the second grid is
        /// not part of the export.
        /// </summary>
        private bool Excel_Click()
        {
            if (_Option == "brSEBIQtrlyR2800")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // The usage log call is not waited on, and the export below runs whatever its
                // outcome.
                mOptionHistory.OptionHistoryAsync("Main Reports", "SEBI Qtrly Release Report - SEBI Flushout Inspection Report - Excel Click", 2800, null);

                DateTime tcStart = DateTime.ParseExact(Convert.ToString(dtStartFinDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime tcEnd = DateTime.ParseExact(Convert.ToString(dtEndFinDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                lcFileName = "SEBIFlushOut";
                // The header joins the report title and the financial year to the date range, with
                // a pipe between them.
                lcHeader = "SEBI Flushout Inspection Report  For F.Y. " + CurrentCompany.FinancialYear + "|Date From  " + tcStart.ToString("dd/MM/yyyy") + " To " + tcEnd.ToString("dd/MM/yyyy");
            }
            else
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("MISReports", "Client Statistical Information - % of Firm-Branch Turnover in Rs - Excel Click", 986, null);

                DateTime tcStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime tcEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // The default file name carries today's date as a four-digit year, then a
                // two-digit day, then a two-digit month.
                lcFileName = "PercOfBr" + DateTime.Today.ToString("yyyyddMM");
                lcHeader = "Client Wise Volume Statistic Details For F.Y. " + CurrentCompany.FinancialYear + "|Date From  " + tcStart.ToString("dd/MM/yyyy") + " To " + tcEnd.ToString("dd/MM/yyyy");
            }
            // The success message appears only when ExportDataGrid returns a non-empty string.
            rslt = TalteTra.ExportToExcel.ExportDataGrid(grConPercOfBr, lcFileName, "PercOfBr", lcHeader, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion);
            lcFileName = lcHeader = null;
            if (!string.IsNullOrEmpty(rslt))
                MessageHelper.Show("Export Done", "Success", cboBranch);
            rslt = null;
            return true;
        }

        /// <summary>
        /// Requests the branch, region and zone master lists on mClient. The busy state stays on
        /// until mClient_getAllCriDetailsCompleted runs.
        /// </summary>
        public void getCriteriaDetails()
        {
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getAllCriDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getAllCriDetailsCompletedEventArgs>(mClient_getAllCriDetailsCompleted);
            mClient.getAllCriDetailsAsync(null);
        }

        /// <summary>
        /// Defines the first grid's columns for the current mode and hands the six parallel strings
        /// to SearchBox.Generate. In SEBI mode the report columns up to and including the two date
        /// columns are visible, and the code and name hierarchy columns after them are hidden. In
        /// the default mode only the first ten columns, Tr. Date through Branch Pie, are shown. No
        /// column is summed in either mode, since each summary flag is N.
        /// </summary>
        public void GridColumnGenerator()
        {

            grColumnGen = new SearchBox();
            if (_Option == "brSEBIQtrlyR2800")
            {
                // Each field name pairs with the caption at the same position in lcFileHeader.
                lcFieldNames = "NSRNO|NQUARTER|CCLIENTNAME|CTERMINALCODE|CAUTHORIZATIONTYPE|NT1LEDGERBALANCE|NT1SECBALANCE|NT1PREVTOTAL|NT1CASHBALANCE|" +
                               "NT1CASHCURRBALANCE|NT1FOCURRBALANCE|NCASHTURNOVER|NSPANMARGIN|NFUNDSSETTLE|NSECURITIESSETTLE|nPledgevalue|NTOTALSETTLE|" +
                               "DTRANSACTIONDATE|DSENDDATE|CCLIENTCODE|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CINTRODUCERCODE|CTERMCODE|CSUBFAMILY|CRELATIONSHIPCODE|" +
                               "CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|" +
                               "CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|" +
                               "CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|" +
                               "CPANGIR|NFINANCIALBALANCE|NCOLLATERAL|NSECURITYBALANCE|NTOTALBALANCE|NDEMATMARGIN|NOSBALANCE|NSTOCKPAYIN|NFUNDRETENTION|NFUNDSETTLE|" +
                               "NINTERESTAMOUNT|NCURFINBALANCE|CBOUNCESTATUS|NBATCHNUMBER|CREMARKS|CFILENAME";

                lcFileHeader = "Sr.No.|Quarter|Client Name|Terminal Code|Authorization Type|Funds Balance as per client ledger on the previous trading date(T)(A)|" +
                               "Securities Balance as per client's securities ledger on the previous trading date(T-1)(B)|Sum of Fund and Securities balance-C=A+B|" +
                               "Cash Market Obligation of client on T-1 date|Cash market obligation of client on T date|Derivative segment obligation of the client on T date|" +
                               "Cash market turnover on T date|Retention Amount for T day in derivative segment-(Derivative margin *2.25)|Amount of Funds Settled(D)|" +
                               "Value of Securities Settled(E)|Pledge Value|Total Amount Settled(F=D+E)|Date of Actual Settlement|" +
                               "Date of Sending Statement of accounts to client regarding settlement of funds and/or securities|Client Code|Branch Code|Family Code|Dealer Code|Introducer Code|" +
                               "Term Code|Sub Family|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family |Sub Family|Dealer Name|Teamleader Name|" +
                               "Introducer Name|Relationship Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name |" +
                               "Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|PAN|" +
                               "Financial Balance|Collateral|Securities Balance|Total Balance|Demat Margin|OS Balance|Stock Payin|Fund Retention|Fund Settle|Interest Amt|Current Fin. Balance|" +
                               "Bounce Status|Batch Number|Remark|Filename";

                // The type codes are passed through to Generate unchanged, one for each column.
                lcDataType = "N|N|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|D|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|" +
                             "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|N|C|C";
                lnWidth = "50|80|250|100|100|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|250|120|250|250|250|120|250|250|250|250|120|250|120|250|120|250|120|250|120|250|120|250|120|250|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                lcFileHeader = "Tr. Date|Segment Permitted|Client Code|Client Name|Branch Code|Tot. Turnover|Final Turnover|Pie %|Branch Turnover|Branch Pie|Branch Name|Terminal Code|Family Code|" +
                               "Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Family Name|Subfamily Name|Dealer Name|" +
                               "Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|" +
                               "Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                lcFieldNames = "DTRANSACTIONDATE|CSEGMENTPERMITTED|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|NTOTALTURNOVER|NFINALTURNOVER|NPIE|NBRANFINTURNOVER|NBRANPIE|CBRANCHNAME|" +
                               "CTERMINALCODE|CFAMILYCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILY|" +
                               "CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|" +
                               "Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|" +
                               "Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";

                lnWidth = "90|70|80|200|80|100|100|80|100|80|150|80|80|80|80|80|80|80|80|150|80|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConPercOfBr, "", false);
        }

        /// <summary>
        /// Defines the second grid's fourteen columns, all of them visible and none summed. Only
        /// the SEBI branch sets the strings; otherwise Generate would get whatever
        /// GridColumnGenerator left in the fields. The constructor calls this method only in SEBI
        /// mode.
        /// </summary>
        public void GridColumnGenerator1()
        {

            grColumnGen = new SearchBox();
            if (_Option == "brSEBIQtrlyR2800")
            {
                lcFieldNames = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CBRANCHCODE|NT1LEDGERBALANCE|NRANK|cSecsettle|cFundssettle|dMinSecsettledate|dMaxsecsettledate|" +
                               "dMinFundssettledate|dMaxFundssettledate|nSectimes|nFundtimes";
                lcFileHeader = "Client Code|Client Name|Terminal Code|Branch Code|Ledger Balance|Rank|Securties Settled|Funds Settled|" +
                               "Min Sec. Date|Max Sec. Date|Min Funds Date|Max. Funds Date|Sec. Times|Fund times";
                lcDataType = "C|C|C|C|N2|N|C|C|D|D|D|D|N|N";
                lnWidth = "100|250|100|100|120|100|90|90|110|110|110|110|90|90";
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            }
            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConPercOfBr2, "", false);
        }

        /// <summary>
        /// Only detaches itself from the mOptionHistory field; the usage log's result is never
        /// read.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

        }

        /// <summary>
        /// Handles completion of the default-mode request. Like the SEBI handler, it detaches from
        /// the sender and drops replies from replaced clients. Unlike it, this handler reads a
        /// single list of rows rather than containers, tells the user when no row matched, and has
        /// no exception handler of its own.
        /// </summary>
        void mClient_ClientpiecomparisionCompleted(object sender, FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs e)
        {
            ((FenraTo.MISReportProxy.MISReportsServiceClient)sender).ClientpiecomparisionCompleted -= new EventHandler<FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs>(mClient_ClientpiecomparisionCompleted);
            if (!ReferenceEquals(sender, mClient)) return;
            lstClientDetails = new List<Model.LienFundSC>();
            this.IsLoading = false;
            // A null list and an empty list give the same "No Details" message. When the
            // ErrorHandle or Execute check fails, neither the grid nor a message is touched here.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstClientDetails, true))
            {
                if (lstClientDetails != null)
                {
                    if (lstClientDetails.Count > 0)
                    {
                        grConPercOfBr.ItemsSource = lstClientDetails;
                        grpSelect.IsCollapsed = true;
                    }
                    else
                        MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", cboBranch);
                }
                else
                    MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", cboBranch);
            }

        }

        /// <summary>
        /// Fills the three filter combos once the criteria reply arrives. Every item starts ticked,
        /// and each combo shows "(All Selected)" and is disabled, so by default nothing is
        /// filtered. Only the chk*_Unchecked handlers enable a combo again.
        /// </summary>
        void mClient_getAllCriDetailsCompleted(object sender, FenraTo.MISReportProxy.getAllCriDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            mClient.getAllCriDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getAllCriDetailsCompletedEventArgs>(mClient_getAllCriDetailsCompleted);
            lstCont = new List<Model.ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstCont, true))
            {
                // The container order is fixed: branches first, then regions, then zones.
                lstBranch = DeCompressor.Execute<List<Model.GetBranchMaster>>(lstCont[0].ListItem);
                lstRegion = DeCompressor.Execute<List<Model.GetRegionMaster>>(lstCont[1].ListItem);
                lstZone = DeCompressor.Execute<List<Model.GetZonalMaster>>(lstCont[2].ListItem);

                lstBranch.ForEach(x => x.NSelect = true);
                lstRegion.ForEach(x => x.NSelect = true);
                lstZone.ForEach(x => x.NSelect = true);

                cboBranch.ItemsSource = lstBranch;
                cboRegion.ItemsSource = lstRegion;
                cboZone.ItemsSource = lstZone;

                cboBranch.Text = cboRegion.Text = cboZone.Text = "(All Selected)";
                cboBranch.IsEnabled = cboRegion.IsEnabled = cboZone.IsEnabled = false;
            }

        }

        /// <summary>
        /// Rewrites the combo text from the ticked flags when the popup closes. All ticked gives
        /// "(All Selected)", none gives "(Not Selected)", and anything else gives a comma-separated
        /// code list. For example, ticking two of five branches with codes X and Y gives "X,Y",
        /// which Refresh_Click sends as the branch filter while the All box is unticked.
        /// </summary>
        private void cboBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // This local list hides the strBranch field of the same name. The field is left
            // untouched here, and only the combo text carries the result.
            var strBranch = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (strBranch != null && strBranch.Count > 0)
            {
                if (strBranch.Count.Equals(lstBranch.Count))
                {
                    cboBranch.Text = "(All Selected)";
                }
                else
                {
                    string strCode = string.Empty;
                    for (int i = 0; i < strBranch.Count; i++)
                    {
                        // No comma is added after the last code, so the text has no trailing
                        // separator.
                        strCode += strBranch[i].BRANCHCODE + (i == (strBranch.Count - 1) ? "" : ",");
                    }

                    cboBranch.Text = strCode;
                    strCode = null;
                }
            }
            else
            {
                cboBranch.Text = "(Not Selected)";
            }
            strBranch = null;
        }
        /// <summary>
        /// Works like cboBranch_PopupClosed, but builds the list from the regions' CROCODE values.
        /// </summary>
        private void cboRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var strRegion = lstRegion.Where(p => p.NSelect.Equals(true)).ToList();
            if (strRegion != null && strRegion.Count > 0)
            {
                if (strRegion.Count.Equals(lstRegion.Count))
                {
                    cboRegion.Text = "(All Selected)";
                }
                else
                {
                    string strCode = string.Empty;
                    for (int i = 0; i < strRegion.Count; i++)
                    {
                        strCode += strRegion[i].CROCODE + (i == (strRegion.Count - 1) ? "" : ",");
                    }

                    cboRegion.Text = strCode;
                    strCode = null;
                }
            }
            else
            {
                cboRegion.Text = "(Not Selected)";
            }
            strRegion = null;
        }
        /// <summary>
        /// Works like cboBranch_PopupClosed, but builds the list from the zones' CZOCODE values.
        /// </summary>
        private void cboZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var strZone = lstZone.Where(p => p.NSelect.Equals(true)).ToList();
            if (strZone != null && strZone.Count > 0)
            {
                if (strZone.Count.Equals(lstZone.Count))
                {
                    cboZone.Text = "(All Selected)";
                }
                else
                {
                    string strCode = string.Empty;
                    for (int i = 0; i < strZone.Count; i++)
                    {
                        strCode += strZone[i].CZOCODE + (i == (strZone.Count - 1) ? "" : ",");
                    }

                    cboZone.Text = strCode;
                    strCode = null;
                }
            }
            else
            {
                cboZone.Text = "(Not Selected)";
            }
            strZone = null;
        }

        /// <summary>
        /// Ticking All marks every zone, shows "(All Selected)" and disables the combo, so the
        /// selection cannot be changed while All is ticked.
        /// </summary>
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            lstZone.ForEach(x => x.NSelect = true);
            cboZone.Text = "(All Selected)";
            cboZone.IsEnabled = false;
        }

        /// <summary>
        /// Unticking All clears every flag and enables the combo. Its "(Not Selected)" text stops
        /// Refresh_Click until at least one zone is picked in the popup.
        /// </summary>
        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            lstZone.ForEach(x => x.NSelect = false);
            cboZone.Text = "(Not Selected)";
            cboZone.IsEnabled = true;
        }

        /// <summary>
        /// Same as chkZone_Checked, applied to the region list and combo.
        /// </summary>
        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            lstRegion.ForEach(x => x.NSelect = true);
            cboRegion.Text = "(All Selected)";
            cboRegion.IsEnabled = false;
        }

        /// <summary>
        /// Same as chkZone_Unchecked, so no region is selected until one is picked in the popup.
        /// </summary>
        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            lstRegion.ForEach(x => x.NSelect = false);
            cboRegion.Text = "(Not Selected)";
            cboRegion.IsEnabled = true;
        }

        /// <summary>
        /// Same as chkZone_Checked, applied to the branch list and combo.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = true);
            cboBranch.Text = "(All Selected)";
            cboBranch.IsEnabled = false;
        }

        /// <summary>
        /// Same as chkZone_Unchecked, so no branch is selected until one is picked in the popup.
        /// </summary>
        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = false);
            cboBranch.Text = "(Not Selected)";
            cboBranch.IsEnabled = true;
        }

        /// <summary>
        /// While Entire Date is ticked the date editors are disabled and keep their current values,
        /// which the constructor set to the financial-year bounds. Unticking the box lets the user
        /// change the range.
        /// </summary>
        private void chkEntireDate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (chkEntireDate.IsChecked == true)
            {
                deStartDate.IsEnabled = false;
                deEndDate.IsEnabled = false;
            }
            else
            {
                deStartDate.IsEnabled = true;
                deEndDate.IsEnabled = true;
            }
        }


        /// <summary>
        /// Runs only when focus leaves the box. The accepted range is 100 to 50000 inclusive, so 99
        /// or 50001 bring up the message and 100 or 50000 do not. It only shows the message.
        /// </summary>
        private void txtTopClients_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                int lnTopClients;
                if (!int.TryParse(txtTopClients.Text, out lnTopClients) || lnTopClients < 100 || lnTopClients > 50000)
                {
                    MessageHelper.Show("Please insert value between 100 to 50000", "Message", txtTopClients);
                }

            }
        }


        /// <summary>
        /// Returns the screen title for the current mode.
        /// </summary>
        public string GetTitle()
        {
            if (_Option== "brSEBIQtrlyR2800")
                return "SEBI Flushout Inspection Report";
            else
            return "Client Volume in Comparison to Firm-Branch Volume in Rs";
        }

        /// <summary>
        /// The control focused first is the financial start date in SEBI mode and the Entire Date
        /// box otherwise.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                if (_Option == "brSEBIQtrlyR2800")
                    return dtStartFinDate;
                else
                return chkEntireDate;
            }

        }

        #region " IDisposable Members "
        /// <summary>
        /// Aborts any open service clients and detaches their completion handlers. It then unhooks
        /// the UI event handlers and drops the list, string and control references, so the controls
        /// no longer refer to this instance.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            if (mClient != null)
            {
                mClient.Abort();
                mClient.getAllCriDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getAllCriDetailsCompletedEventArgs>(mClient_getAllCriDetailsCompleted);
                mClient.ClientpiecomparisionCompleted -= new EventHandler<FenraTo.MISReportProxy.ClientpiecomparisionCompletedEventArgs>(mClient_ClientpiecomparisionCompleted);
                mClient = null;
            }

            lstBranch = null;
            lstRegion = null;
            lstZone = null;
            lstClientDetails = null;
            lstShortcutInfo = null;
            lstCont = null;
            lstSebi = lstSebi1 = null;
            strBranch = strZone = strRegion = lcFileName = lcHeader = rslt = lcFileHeader = lcFieldNames = lnWidth = lcDataType = lcVisible = lcColSumm = null;

            // The UI handlers are removed one by one before the control fields are cleared below.
            cboBranch.PopupClosed -= new ClosePopupEventHandler(cboBranch_PopupClosed);
            cboRegion.PopupClosed -= new ClosePopupEventHandler(cboRegion_PopupClosed);
            cboZone.PopupClosed -= new ClosePopupEventHandler(cboZone_PopupClosed);
            chkBranch.Checked -= new RoutedEventHandler(chkBranch_Checked);
            chkBranch.Unchecked -= new RoutedEventHandler(chkBranch_Unchecked);
            chkRegion.Checked -= new RoutedEventHandler(chkRegion_Checked);
            chkRegion.Unchecked -= new RoutedEventHandler(chkRegion_Unchecked);
            chkZone.Checked -= new RoutedEventHandler(chkZone_Checked);
            chkZone.Unchecked -= new RoutedEventHandler(chkZone_Unchecked);
            chkEntireDate.EditValueChanged -= new EditValueChangedEventHandler(chkEntireDate_EditValueChanged);
            txtTopClients.Validate -= new ValidateEventHandler(txtTopClients_Validate);
            grColumnGen = null;

            #region " Designer Links "
            // The named controls are nulled last, after the handlers on them have been removed.
            this.MainLayout = null;
            this.grpSelect = null;
            this.chkEntireDate = null;
            this.deStartDate = this.deEndDate = null;
            this.chkBranch = null;
            this.lblbranch = null;
            this.cboBranch = null;
            this.chkZone = null;
            this.lblzone = null;
            this.cboZone = this.cboRegion = null;
            this.chkRegion = null;
            this.lblregion = null;
            this.chkOnlyPremium = null;
            this.ActControl = null;
            this.grConPercOfBr = this.grConPercOfBr2 = null;
            this.grVwPercOfBr = this.grVwPercOfBr2 = null;
            this.dtStartFinDate = this.dtEndFinDate = this.dtStartSettDate = this.dtEndSettDate = null;
            this.lystrkprice = null;
            this.lyZone = this.lyRegion = this.lygSele = this.lygSEBIRpt = this.lygControl = this.lygBranch = null;
            _Option = null;
            this.Tab1 = this.Tab2 = null;
            this.dxTabCtrl = null;
            this.txtTopClients = null;
            #endregion
        }

        #endregion
   
    }
}
