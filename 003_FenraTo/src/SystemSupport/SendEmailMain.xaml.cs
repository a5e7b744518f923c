/*
 * A WPF tab control that lets the user choose clients and reports and send them either by e-mail
 * or by FTP, with the mode fixed by the constructor argument. The constructor sets the mode and
 * adjusts the UI to match. It seeds the bound parameter object with dates, wires the toolbar
 * callbacks and loads the combos and the report body. OkClick turns the branch, family and
 * client-range selections into SQL filter fragments and passes them to getClientdetails.
 * ImportClick marks clients listed in a text file, myValidation checks selections and FTP
 * connection fields before sending, and prepareexch flattens the chosen settlement rows into one
 * string.
 */
namespace FenraTo.SystemSupport
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using DevExpress.Xpf.Core;
    using System.IO;
    using System.IO.Compression;
    using AppControls;
    using System.Linq;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Input;
    using System.Windows.Markup;
    using DevExpress.Xpf.Grid;
    using Xceed.Wpf.Toolkit;
    using DevExpress.Xpf.Printing;
    using System.Text;
    using System.Data.SqlClient;
    using DevExpress.XtraPrinting;
   

    /// <summary>
    /// Send reports to clients by e-mail or FTP
    /// </summary>
    public partial class SendEmailMain : BaseControl
    {
        SystemSupportProxy.SystemSupportServiceClient _proxysystem = null;
        AddonProxy.AddonServiceClient mOptionHistory = null;
        MasterProxy.MasterServiceClient _proxymaster = null;
        private List<Model.ListContainer> mContainer = new List<Model.ListContainer>();

        /// <summary>
        /// The cast throws InvalidCastException if the running application object is not
        /// FenraTo.App.
        /// </summary>
        FenraTo.App app = (FenraTo.App)System.Windows.Application.Current;
        ReportDataProxy.MyServiceClient _ReportData = null;
        /// <summary>
        /// One export-status control per report kind, each created when the control is constructed.
        /// </summary>
        CustomControl.DuplexExportStatus FinStatmnt = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DuplexForm10DB = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DuplexInitialMrgin = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DuplexDematfinancial = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus ClientBillExport = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DuplexExpStatus = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DematHoldingsExport = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DuplexNotionalPL = new CustomControl.DuplexExportStatus();
        CustomControl.DuplexExportStatus DuplexTransaction = new CustomControl.DuplexExportStatus();
        /// <summary>
        /// Opened by ImportClick and closed by it once the whole file has been read.
        /// </summary>
        System.IO.StreamReader streamReader = null;

        /// <summary>
        /// Holds "Email" or "FTP" once the constructor runs; CrudNavigation, the getRptBody
        /// start-up call and myValidation all branch on it.
        /// </summary>
        string OptionType = string.Empty;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        string exch = string.Empty;

        string strInnerQuery = string.Empty;
        Model.FinanceFilterCriteria objFinStFilterCriteria = new Model.FinanceFilterCriteria();
        Model.FinancialGridFilter objFinancialStGridFilter = new Model.FinancialGridFilter();
        ReportDataProxy.MyServiceClient objReport = null;
        string FinStamtClient = string.Empty;
        string strQuery = string.Empty;
        string strQueryForWindow = string.Empty;
        List<Model.EmailLogGrid> _EmailLogStatus = new List<Model.EmailLogGrid>();
        ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressDuplexProxyFin = null;
        int FinCount = 0;
        GridColumn gcFileNameCol = new GridColumn();
        ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        List<object> multiDailydata = new List<object>();
        int tnEnableClearCorp = 0;
        int tnentirecontract = 0;
        int tnIgnoreeconfirm = 0;
        int tnMutualFund = 0;
        int tnignoreinstitution = 0;
        int tnGSTContract = 0;
        int CommMergedCont = 0;
        string AlternateColor = "N";
        int contractangleselection = 1;
        bool clearcropclicked = false;
        bool mergeclicked = false;
        bool mutualclicked = false;
        bool GSTclicked = false;
        bool bothdatfiles = false;
        bool IncludeBF = false;
        string tcCashsettlementfilter = string.Empty;
        string tcFosettlementfilter = string.Empty;
        string tcSettlementfilter = string.Empty;
        string tcLedgerfilter = string.Empty;
        string tcDigitalfilter = string.Empty;
        string tcContractFilter = string.Empty;
        string tcBillChargesFilter = string.Empty;
        string tcExchangefilter = string.Empty;
        string Contractclientcode = string.Empty;
        string RptLocation = string.Empty;
        AddonProxy.AddonServiceClient _proxyaddon = null;
        int ContractCount = 0;
        int FTPFinRpt = 0;
        int FTPContract = 0;
        int FTPBill = 0;
        int FTPDematHlgs = 0;
        int FTPInitMrgn = 0;
        int FTPDematFin = 0;
        int FTPFormDb = 0;
        Model.FinanceFilterCriteria objFinFilterCriteria = null;
        Model.FinancialGridFilter objFinancialGridFilter = null;
        MainReportProxy.MainReportsServiceClient _proxymain = null;
        int DematFinCount = 0;
        string clientcode = string.Empty;
        ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressClientbill = null;
        Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria = new Model.NotionalPrfLossFilterCriteria();
        List<Model.GetClientBill> _listGetClientBillEntity = new List<Model.GetClientBill>();
        /// <summary>
        /// Default settlement range spans 1 to 9999999.
        /// </summary>
        int tnStartsettlement = 1;
        int tnEndSettlement = 9999999;
        int BillCount = 0;
        QueryDataProxy.QuanevoDataServiceClient _proxyQueryData = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient _loReportProgressServiceClient = null;
        string dematclientcode = string.Empty;
        string udsstr = string.Empty;
        int DematCount = 0;
        Model.InitialMarginParam tcInitialMarginParam = new Model.InitialMarginParam();
        ReportDataProxy.MyServiceClient _ReportDataProxy = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient _InitialloReportProgressServiceClient = null;
        int InitialCount = 0;
        ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressduplexformdb = null;
        ReportDataProxy.MyServiceClient _ReportProxy = null;
        int lnAngleSelection = 5;
        int lnClientAngleSelection = 23;
        /// <summary>
        /// Field initializers run before the constructor body, so CurrentCompany must already hold
        /// parseable financial-year dates when this control is created; Convert.ToDateTime throws
        /// FormatException otherwise.
        /// </summary>
        DateTime ldStDate = Convert.ToDateTime(CurrentCompany.FinStartdate);
        DateTime ldEdDate = Convert.ToDateTime(CurrentCompany.FinEnddate);
        string FormdbClientCode = string.Empty;
        string FormdbClientCode2 = string.Empty;
        int Form10DBCount = 0;
        int FormdDBCount = 0;
        Model.NotionalPrfLossFilterCriteria NotionalPL = new Model.NotionalPrfLossFilterCriteria();
        ReportDataProxy.MyServiceClient _OBJDataProxy = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient _NotionalPProgLSerClient = null;
        int NotinalCount = 0;
        Model.NotionalPrfLossFilterCriteria TransaCrit = new Model.NotionalPrfLossFilterCriteria();
        ReportDataProxy.MyServiceClient _TransDataProxy = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient _TransactProgLSerClient = null;
        int TransCount = 0;
        /// <summary>
        /// Set to true only as the last step of construction.
        /// </summary>
        bool Formloding = false;
        string[] _Exchanges = null;
        /// <summary>
        /// Holds the result of the last end-versus-start code comparison made in OkClick.
        /// </summary>
        int cpmrvalue = 0;
        DateTime DematStartdt;
        DateTime DematEnddt;
        DateTime fromdt;
        DateTime todt;
        string checkStatus = string.Empty;
        Model.ComboBoxSource fillsegment = new Model.ComboBoxSource();
        List<Model.Productdesc> listproduct = new List<Model.Productdesc>();
        List<Model.GetBranchMaster> listBranchMaster = new List<Model.GetBranchMaster>();
        List<Model.ReportDetailsEmailSend> listcomboreport = new List<Model.ReportDetailsEmailSend>();
        Model.ReportDetailsEmailSend currentItem = new Model.ReportDetailsEmailSend();
        List<Model.RptMailBody> listRptBody = new List<Model.RptMailBody>();
        /// <summary>
        /// OkClick reads the IsChecked state of these check boxes to decide which filter fragments
        /// to build.
        /// </summary>
        DevExpress.Xpf.Editors.CheckEdit chkcommon = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit chkBrnchHO = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit chkFamilyslctn = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit chkClietnSelctn = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit chlAllClients = new DevExpress.Xpf.Editors.CheckEdit();
        /// <summary>
        /// Branch, family and client filter fragments; OkClick clears all three before rebuilding
        /// them, so a selection that is later unchecked leaves no stale filter.
        /// </summary>
        string brfilter = string.Empty;
        string famfilter = string.Empty;
        string clfilter = string.Empty;
        List<Model.getSettlementMaster> lstStlemntMstr = new List<Model.getSettlementMaster>();
        /// <summary>
        /// Settlement rows read by prepareexch.
        /// </summary>
        List<Model.getSettlementMaster> lstStlemntMstrpass = new List<Model.getSettlementMaster>();
        List<Model.getSettlementMaster> _ListFilled = new List<Model.getSettlementMaster>();
        MainReportProxy.MainReportsServiceClient loMainWebSrv = null;
        DevExpress.Xpf.Editors.CheckEdit chkProdSlcn = new DevExpress.Xpf.Editors.CheckEdit();


        /// <summary>
        /// Initializes a new instance of the  class.
        /// </summary>
        public SendEmailMain(string _Optiontype)
        {
            // Set before InitializeComponent so the base control already treats this instance as a
            // tab.
            ActAsTabControl = true;

            // Only the exact string "brSystemSupp618" selects e-mail mode; any other value,
            // including null, gives the FTP header and FTP mode.
            if (_Optiontype == "brSystemSupp618")
                TabHeader = "Send Email";
            else
                TabHeader = "FTP file Transfer";

            // Must run before any named control such as btnRefrsh or grdSndStatus is touched
            // below.
            InitializeComponent();

            if (_Optiontype == "brSystemSupp618")
            {
                OptionType = "Email";
                // E-mail mode exposes the import button and disables Save.
                btnRefrsh.ShowImport = true;
                btnRefrsh.EnableButton(ButtonType.Save, false);
            }
            else
            {
                OptionType = "FTP";
                // Relies on the send-status column being at index 8 of the grid.
                grdSndStatus.Columns[8].Header = "FTP Status";
                lytgrpFTP.Visibility = Visibility.Visible;
                lytItmEmaildate.Label = "FTP Date";
            }
            // Every working date starts at the current time, while the financial-period dates come
            // from the current company.
            param = new Model.modSendEmail()
            {
                dttransdate = System.DateTime.Now,
                dtemaildate = System.DateTime.Now,
                dttilldate = System.DateTime.Now,               
                dttilldate2 = System.DateTime.Now,
                Illiquiddate = System.DateTime.Now,
                StrFindate = Convert.ToDateTime(CurrentCompany.FinStartdate),
                EndFindate = Convert.ToDateTime(CurrentCompany.FinEnddate)
            };
            listClients = new List<Model.SendEmailClientDetails>();
            listreports = new List<Model.ReportDetailsEmailSend>();
            SendStatus = new List<Model.SendReadStatus>();
            _CurrActionControl = btnbasic;
            // Must follow the OptionType assignment, since the import callback is only wired in
            // e-mail mode.
            CrudNavigation();
            ShortCutBind();

             
            // The range, branch, product and date inputs start disabled.
            chkIgnrRptSndDt.IsEnabled
                = txtStrtFamCd.IsEnabled = txtEndFamCd.IsEnabled = cmbBrnchCd.IsEnabled = txtStrtClCd.IsEnabled
                = txtEndClCd.IsEnabled = cmbProdCd.IsEnabled = dtIllidate.IsEnabled= false;
            // Zip, BCC, CC, normal paper, one mail for all reports and the ben option all start
            // checked.
            chkZipRpts.IsChecked =
                    chkBCC.IsChecked = chkCC.IsChecked = chkNrmlPaprtop.IsChecked = chkEmailforAllRpts.IsChecked = chkinclBen.IsChecked = true;
            listreports = new List<Model.ReportDetailsEmailSend>();
            FillAllCombo();
            // Passes an empty first argument and a mode-specific tag, "StartUpCall" for e-mail and
            // "StartFtpCall" for FTP.
            getRptBody("", OptionType.Equals("Email") ? "StartUpCall" : "StartFtpCall");
            viewreportdetails.KeyDown += new KeyEventHandler(viewreportdetails_KeyDown);
            viewClntSelcted.KeyDown += new KeyEventHandler(viewClntSelcted_KeyDown);
            // Opens on tab 4; myValidation switches to tab 0 when an FTP connection field is
            // missing.
            dxInspTabControl.SelectedIndex = 4;
            Formloding = true;
            // A static DevExpress setting, so it affects every DevExpress grid in the process, not
            // only this one.
            DevExpress.Xpf.Grid.DataControlBase.AllowInfiniteGridSize = true;
        }
        /// <summary>
        /// Fills the shortcut help grid with four key descriptions.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// Each toolbar callback runs its handler and reports true, except Import, which returns
        /// ImportClick's result.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.RefreshFunc = () =>
            {
                Refresh();
                return true;
            };

            btnbasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            btnRefrsh.OkFunc = () =>
            {
                OkClick();
                return true;
            };
            if (OptionType == "Email")
                btnRefrsh.ImportFunc = () =>
                {
                    return ImportClick();
                };
        }
        /// <summary>
        /// Lets the user pick a file of client codes, one per line, and selects the matching rows
        /// of the client grid. It returns true even when the dialog is cancelled.
        /// </summary>
        private bool ImportClick()
        {
            Microsoft.Win32.OpenFileDialog loadDoc = new Microsoft.Win32.OpenFileDialog();
            loadDoc.Filter = "(*.*)|*.*";
            loadDoc.Multiselect = false;
            if (loadDoc.ShowDialog() == true)
            {
                // IsLoading stays true until reading ends; the early return on an invalid line
                // also clears it.
                IsLoading = true;
                streamReader = new System.IO.StreamReader(loadDoc.OpenFile());
                int rowno = 0;
                string strmsg = string.Empty;
                // Assumes the client grid is bound to a List<Model.SendEmailClientDetails>; any
                // other source makes the cast throw.
                var clientdetails = (List<Model.SendEmailClientDetails>)grdClntSelcted.ItemsSource;              
                // Every client is first reset to unselected with RowState "G", so an import
                // replaces the previous selection instead of adding to it.
                clientdetails.ForEach(x => { 
                    x.cStatus = "N";
                     x.RowState = "G";
                });
                while (!streamReader.EndOfStream)
                {
                    // The first pass reads nothing and only advances rowno, so every line is still
                    // read. For a file "A01", "B02", passes run with rowno 0, 1, 2 and match A01
                    // and then B02.
                    if (rowno > 0)
                    {
                        var line = streamReader.ReadLine();
                        if (line == null)
                            strmsg += "This is not a valid file";

                        if (!string.IsNullOrWhiteSpace(strmsg))
                        {
                            MessageHelper.Show(strmsg, "File Error", chkBCC);
                            IsLoading = false;
                            return false;
                        }
                        // Only clients not yet selected are compared, so a code repeated in the
                        // file changes nothing further. The match trims both sides and is
                        // case-sensitive.
                        foreach (var item in clientdetails.Where(x => x.cStatus != "Y").ToList())
                        {
                            if (item.cClientCode.Trim().Equals(Convert.ToString(line).Trim()))
                            {
                                // A matched client is marked with RowState "A" and cStatus "Y".
                                item.RowState = "A";
                                item.cStatus = "Y";
                            }
                        }
                    }
                    rowno++;
                }
                streamReader.Close();
      
                IsLoading = false;
            }
            return true;
        }
        /// <summary>
        /// Checks each ticked selection in turn and returns at the first invalid one without
        /// loading clients. Only when all checks pass does getClientdetails receive the three
        /// fragments, and any unticked selection contributes an empty string.
        /// </summary>
        private void OkClick()
        {
            brfilter = famfilter = clfilter = string.Empty;
            if (chkBrnchHO.IsChecked == true)
            {
                if (string.IsNullOrWhiteSpace(param.cBrHOCd))
                {
                    MessageHelper.Show("Branch Code cannot be left empty", "Branch Code Problem", cmbBrnchCd);
                    return;
                }
                StringBuilder sb1 = new StringBuilder();
                sb1.Append("   and ( Ldfibs.BRCODE ='");
                // Quotes are doubled first, then each semicolon becomes an OR, so "B1;B2" gives "(
                // Ldfibs.BRCODE ='B1' or Ldfibs.BRCODE ='B2' )".
                sb1.AppendFormat("{0}", param.cBrHOCd.Replace("'", "''").Replace(";", "' or Ldfibs.BRCODE ='"));
                sb1.Append("' ) ");
                brfilter = sb1.ToString();
            }
            if (chkFamilyslctn.IsChecked == true)
            {
                if (string.IsNullOrWhiteSpace(param.cStrtFamCd) || string.IsNullOrWhiteSpace(param.cEndFamCd))
                {
                    if (string.IsNullOrWhiteSpace(param.cStrtFamCd))
                        MessageHelper.Show("Start Family Code Code cannot be left empty", "Family Code Problem", txtStrtFamCd);
                    else
                        MessageHelper.Show("End Family Code Code cannot be left empty", "Family Code Problem", txtEndFamCd);
                    return;
                }
                // A plain string comparison. Start "F100" with end "F050" sorts end first and is
                // rejected, while equal codes pass and give a one-value range.
                cpmrvalue = param.cEndFamCd.CompareTo(param.cStrtFamCd);
                if (cpmrvalue == -1)
                {
                    MessageHelper.Show("End Code should be greater than Start Code", "Family Code Problem", txtEndFamCd);
                    return;
                }
                // Start "F1" and end "F9" give "and Ldfibs.Family>='F1' and  Ldfibs.Family<='F9'"
                // with quotes doubled inside the values.
                famfilter = "and Ldfibs.Family>='" + param.cStrtFamCd.Replace("'", "''") + "' and  Ldfibs.Family<='" + param.cEndFamCd.Replace("'", "''") + "'";
            }
            if (chkClietnSelctn.IsChecked == true)
            {
                if (string.IsNullOrWhiteSpace(param.cStrtClCd) || string.IsNullOrWhiteSpace(param.cEndClCd))
                {
                    if (string.IsNullOrWhiteSpace(param.cStrtClCd))
                        MessageHelper.Show("Start Client Code Code cannot be left empty", "Client Code Problem", txtStrtClCd);
                    else
                        MessageHelper.Show("End Client Code Code cannot be left empty", "Client Code Problem", txtEndClCd);
                    return;
                }
                // Same ordering rule as for family codes, applied to client codes.
                cpmrvalue = param.cEndClCd.CompareTo(param.cStrtClCd);
                if (cpmrvalue == -1)
                {
                    MessageHelper.Show("End Code should be greater than Start Code", "Client Code Problem", txtEndClCd);
                    return;
                }
                clfilter = "and Ldfibs.Oowncode>= '" + param.cStrtClCd.Replace("'", "''") + "' and  Ldfibs.Oowncode<= '" + param.cEndClCd.Replace("'", "''") + "'";
            }
            getClientdetails(brfilter, famfilter, clfilter);
        }
        /// <summary>
        /// Returns false with a message at the first failed check, so the user sees one problem at
        /// a time.
        /// </summary>
        private bool myValidation()
        {
            // With both lists filled, at least one client and one report must have cStatus "Y". If
            // either list is empty, an empty client list is reported before an empty report list.
            if (listClients.Count > 0 && listreports.Count > 0)
            {
                if (listClients.Where(x => x.cStatus == "Y").ToList().Count == 0)
                {
                    MessageHelper.Show("No Client Selected", "No Client Selection");
                    return false;
                }
                else if (listreports.Where(x => x.cStatus == "Y").ToList().Count == 0)
                {
                    MessageHelper.Show("No Report Selected", "No Report Selection");
                    return false;
                }
            }
            else
            {
                if (listClients.Count == 0)
                {
                    MessageHelper.Show("No Client Data Found", "No Client Data");
                    return false;
                }
                else if (listreports.Count == 0)
                {
                    MessageHelper.Show("No Report Data Found ", "No Report Data");
                    return false;
                }
            }   

            // E-mail mode always passes this test. FTP mode needs host, user name, password and a
            // port that is neither null nor 0.
            if (OptionType == "FTP" ? (!string.IsNullOrWhiteSpace(param.lcServeripaddress) && !string.IsNullOrWhiteSpace(param.lcUsername) && !string.IsNullOrWhiteSpace(param.lcUserpassword) && param.lnPortnumber != null && param.lnPortnumber!=0) : true)
                return true;

            else
            {
                dxInspTabControl.SelectedIndex = 0;
                // Missing fields are reported in order: host, user name, password, then port.
                if (string.IsNullOrWhiteSpace(param.lcServeripaddress))
                {
                    MessageHelper.Show("Host Name cannot be ledt Empty", "Host Name Problem", txtHstname);
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(param.lcUsername))
                {
                    MessageHelper.Show("Login User Name cannot be ledt Empty", "Login User Problem", txtlognusr);
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(param.lcUserpassword))
                {
                    MessageHelper.Show("Login User Password cannot be ledt Empty", "Login User Problem", pswdlgn);
                    return false;
                }
                else
                {
                    MessageHelper.Show("port Number cannot be ledt Empty", "port Number Problem", txtPortNo);
                    return false;
                }
            }
        }

        /// <summary>
        /// Builds one "EXCHCODE - GROUPCODE - VALLAN;" entry per row, for example "X1 - G1 - V1;X2
        /// - G2 - V2;". It keeps the trailing semicolon and leaves the string empty when no rows
        /// are held.
        /// </summary>
        private void prepareexch()
        {
            exch = string.Empty;
            foreach (var i in lstStlemntMstrpass)
                exch += i.EXCHCODE + " - " + i.GROUPCODE + " - " + i.VALLAN + ";";
        }
    }
}
