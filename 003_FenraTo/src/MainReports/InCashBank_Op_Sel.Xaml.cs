/*
 * Drives a cash and bank report selection screen that takes one of three layouts, chosen by the
 * option name: a summary with printing, a summary without printing or export, or a register whose
 * rows can be marked from an imported file. Either constructor builds the controls and then calls
 * CrudNavigation, ShortCutBind and VisibleControls, which all branch on MenuName, so MenuName is
 * set before them. FillViewData and the constructor that takes a GetCashBankDetail row start
 * asynchronous requests on the shared mClient field, and their results arrive in completed
 * handlers. The import path marks matching unreconciled rows of loCashBankData and then rebinds
 * the grid.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Controls;
using System.Xml.Linq;
using DevControl = DevExpress.Xpf.Editors;

namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel : BaseControl, IBaseControl
    {
        #region Declaration and Constructor

        private DevControl.CheckEdit chkentirebranch;
        private DevControl.CheckEdit chkentireexchange;
        private DevControl.CheckEdit chkentireProduct;
        private DevControl.CheckEdit chkentireNarration;
        private DevControl.CheckEdit chkentirezone;
        private DevControl.CheckEdit chkentireRegion;

        /// <summary>
        /// The financial year bounds are parsed from the company's day-first text with the en-GB
        /// culture as soon as an instance is created. Text in any other layout makes ParseExact
        /// throw, so the control cannot be built. The first constructor uses these bounds as the
        /// default date range.
        /// </summary>
        private System.DateTime ldStartdate,
                                    ldEndsysdate = System.DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")),
                                    ldStartsysdate = System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")),
                                    ldEnddate;
        private System.DateTime tdStartdate, tdEnddate;

        private List<GetRegionMaster> _Regioncode;
        private List<GetZonalMaster> _ZoneMaster;
        private List<GetBranchMaster> _Branchcode;

        NarrationMaster _NarrationMaster = null;

        List<getClientlisttable> loCnameType;
        List<getClientlisttable> loCnameType1;
        /// <summary>
        /// The import walks this list, so it must hold the grid's rows before a file is loaded.
        /// </summary>
        List<GetCashBankDetail> loCashBankData;
        List<GetCashBankDetail> loCBankSummary;
        List<GetCashBankDetail1> loCashBankData1;

        List<getNarrationmaster> loNarration;

        List<getExchangemaster> _Exchange;
        List<GetProductMaster> _productcode;
        List<GetSetupParameters> listFinyear;

        /// <summary>
        /// These flags are read by the constructor that takes a detail row when it fills its
        /// criteria. Exchange and branch at 1 select their first entry, zone and region at 1 show
        /// the caller's filters, and product at 0 selects its first entry. The import sets
        /// nchkEntNarr to 3 once it copies narrations.
        /// </summary>
        int nchkEntBranch = 1, nchkEntExch = 1, nchkEntProd = 0, nchkEntNarr = 0, nchkEntZon = 1, nchkEntRegion = 1, nchkEntFirm = 1;
        string MenuName = string.Empty;
        string cbocodetext = string.Empty;
        string cboName = string.Empty;
        /// <summary>
        /// Set to N only by the constructor that takes a detail row. The first constructor has a
        /// parameter with the same name, which hides this field and is read instead.
        /// </summary>
        string ZoomOut = string.Empty;
        int ZomForTrial = 0;

        string _Title = string.Empty;
        private string PreFinancialYear = string.Empty;
        /// <summary>
        /// Shared by FillViewData and the second constructor, and each of them replaces it with a
        /// new client.
        /// </summary>
        private MainReportsServiceClient mClient = null;
        private QuanevoDataServiceClient objQuanevo = null;
        string lcFile = string.Empty;
        int tncopgReportoutput = 0;
        int tnEntirebranch = 0;
        int tnEntireZone = 0;
        string tcZonefilter = string.Empty;
        int tnEntireregion = 0;
        int tnParticularexchange = 0;
        string tcRegionfilter = string.Empty;
        string lcXmlFileName = string.Empty;
        string tcDailyMnth = string.Empty;
        string tcExchangecode = string.Empty;
        string tcBranchcode = string.Empty;
        int tnProductcode = 0;
        string tcCashbankcode = string.Empty;
        private FenraTo.ReportDataProxy.MyServiceClient mWindowRep = null;
        string tcloBankName = string.Empty;
        string tcloYear = string.Empty;
        string tcloBankCode = string.Empty;
        string tcloMonth = string.Empty;
        string lcNarrationCode = string.Empty, lcNarration1 = string.Empty, lcNarration2 = string.Empty, lcNarration3 = string.Empty, lcNarration4 = string.Empty;
        string lcZone = string.Empty, lcRegn = string.Empty;

        BaseDXWindow loSlipBookPrint = null;
        AddonServiceClient mOptionHistory = null;

        public string _tcbankCode = String.Empty;

        string loNarration1 = string.Empty;
        string loNarration2 = string.Empty;
        string loNarration3 = string.Empty;
        string loNarration4 = string.Empty;
        string sRepHdr = String.Empty;
        public string tczoomprevfinyear = string.Empty;
        /// <summary>
        /// Opens the screen from a menu option. The ZoomOut parameter, not the field, decides
        /// whether data is loaded: an empty value, the default, fetches the register at once
        /// through FillViewData, while any other value leaves the grid unfilled.
        /// </summary>
        public InCashBank_Op_Sel(string OptionName, string ZoomOut = "")
        {
            GetTabHeading(OptionName);

            InitializeComponent();
            _CurrActionControl = BtnBasic;
            MenuName = OptionName;
            CrudNavigation();
            ShortCutBind();

            if (ZoomOut == "")
                FillViewData();
            VisibleControls();
            dtxtStartdate.EditValue = ldStartsysdate;
            dtxtEnddate.EditValue = ldEndsysdate;

            // Detaches the zone handler so that later zone selection changes do not run
            // ccboZone_SelectedIndexChanged.
            ccboZone.SelectedIndexChanged -= ccboZone_SelectedIndexChanged;
            tableView1.getDefaultStream();
            tableView1.ShowingEditor += tableView1_ShowingEditor;
        }

        /// <summary>
        /// Opens the screen prefilled from one cash or bank row and the caller's criteria, and
        /// requests that row's details at once. FillViewData still runs first, then mClient is
        /// replaced by a second client that handles only the detail request, so the two requests
        /// complete on different client objects.
        /// </summary>
        public InCashBank_Op_Sel(Model.GetCashBankDetail lstDetails, string DetOption, System.DateTime stDate, System.DateTime EdDate, int lnParticularEx, string lcExCode, string lcBranchCode, int lnEntireBranch, int lnProdCode,
                                 int lnEntireZone, string lcZoneFilter, int lnEntireRegion, string lcRegionFilter, string PreFinancialYear)
        {
            ActAsTabControl = false;
            InitializeComponent();
            _CurrActionControl = BtnBasic;
            MenuName = DetOption;
            ZoomOut = "N";
            CrudNavigation();
            ShortCutBind();
            FillViewData();

            VisibleControls();

            ccboZone.SelectedIndexChanged -= ccboZone_SelectedIndexChanged;
            cboSlctOtput.SelectedIndexChangedHandler += cboSlctOtput_SelectedIndexChangedHandler;
            tableView1.getDefaultStream();
            tableView1.ShowingEditor += tableView1_ShowingEditor;

            dtxtStartdate.EditValue = stDate;
            dtxtEnddate.EditValue = EdDate;
            tncopgReportoutput = 0;
            lcXmlFileName = string.Empty;
            // IsLoading is raised only while the request starts and is cleared a few lines later,
            // because getcashbankdetailsAsync returns before the data arrives. The rows come back
            // in mClient_getcashbankdetailsCompleted.
            IsLoading = true;
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getcashbankdetailsCompleted += mClient_getcashbankdetailsCompleted;
            // Uses the row's bank code, the output mode and XML file name reset just above, and
            // the literal Screen.
            mClient.getcashbankdetailsAsync(lstDetails.BANKCODE, stDate, EdDate, lnParticularEx, lcExCode, lnEntireBranch, lcBranchCode, lnProdCode,
                lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lcXmlFileName, "", 0, "", tncopgReportoutput, PreFinancialYear, "Screen");

            SelectCriteriaTop.IsLocked = false;
            SelectCriteriaTop.IsCollapsed = false;
            IsLoading = false;
            ccboCbcode.Text = lstDetails.BANKCODE;
            ctxtCashbankname.Text = lstDetails.BANKNAME;

            // Each criteria box shows either its whole-list default or the row's own value, chosen
            // by the matching flag field.
            if (nchkEntExch == 1)
                ccboExchange.SelectedIndex = 0;
            else
                ccboExchange.SelectedItem = lstDetails.EXCHANGE;

            if (nchkEntZon == 1) ccboZone.Text = lcZoneFilter;
            else ccboZone.Text = tcZonefilter;
            if (nchkEntRegion == 1) lcRegion.Text = lcRegionFilter;
            else lcRegion.Text = tcRegionfilter;

            if (nchkEntBranch == 1) leBranch.SelectedIndex = 0;
            else leBranch.Text = tcBranchcode;

            if (nchkEntProd == 0) ccboProductcategory.SelectedIndex = 0;
            else ccboProductcategory.SelectedItem = lstDetails.NPRODUCTCODE;

            SelectCriteriaTop.IsCollapsed = false;

            // Shows the caller's financial year. FillViewData ran earlier and used whatever the
            // year box held at that moment.
            cboFinyear.Text = PreFinancialYear;
        }
        #endregion
        #region Main Functions

        /// <summary>
        /// Returns the last day of the named month in iYear. The full month name is parsed in the
        /// current culture, so a name spelled in another language fails. DaysInMonth supplies the
        /// day: February gives 29 in a leap year and 28 otherwise.
        /// </summary>
        private DateTime GetTxnDate(string strMonth, int iYear)
        {
            int intMonthNumber = DateTime.ParseExact(strMonth, "MMMM", System.Globalization.CultureInfo.CurrentCulture).Month;

            return new DateTime(iYear, intMonthNumber, DateTime.DaysInMonth(iYear, intMonthNumber));
        }

        /// <summary>
        /// Sets visibility, widths and buttons for the option in MenuName. brCashBankDe942 shows
        /// the summary with print but without import. brCashBankDe944 also hides print and the bank
        /// group, sets report codes 604 and 605, and removes the bank code and name columns, even
        /// from the column chooser. Any other option keeps the register layout. Filter is disabled
        /// in all three, and help and report entry are also disabled for register options.
        /// </summary>
        private void VisibleControls()
        {
            if (MenuName == "brCashBankDe942")
            {
                BtnBasic.ShowImport = false;
                grdCashBank.Visibility = System.Windows.Visibility.Collapsed;
                wndPrintCBReg.Visibility = System.Windows.Visibility.Collapsed;
                lgCBankSmry.Visibility = System.Windows.Visibility.Visible;
                layoutItem3.Visibility = System.Windows.Visibility.Collapsed;
                lgVisible.Visibility = System.Windows.Visibility.Collapsed;
                lgBankSel.Visibility = System.Windows.Visibility.Collapsed;
                lgCBank.Visibility = System.Windows.Visibility.Visible;
                layoutGroup5.Visibility = System.Windows.Visibility.Collapsed;
                layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                layoutItem8.Width = 190;
                dtxtEnddate.Width = 90;
                cboFinyear.Width = 90;
                layoutGroup4.Width = 570;

                layoutItemfinyear.Margin = new System.Windows.Thickness(-25, 0, 0, 0);
                cboCbcode.IsEnabled = true;
                BtnBasic.EnableButton(AppControls.ButtonType.filter, false);
            }
            else if (MenuName.Equals("brCashBankDe944"))
            {
                BtnBasic.ShowPrint = BtnBasic.ShowImport = false;

                grdCashBank.Visibility = System.Windows.Visibility.Collapsed;
                wndPrintCBReg.Visibility = System.Windows.Visibility.Collapsed;
                lgCBankSmry.Visibility = System.Windows.Visibility.Visible;
                layoutItem3.Visibility = System.Windows.Visibility.Collapsed;
                lgVisible.Visibility = System.Windows.Visibility.Collapsed;
                lgBankSel.Visibility = System.Windows.Visibility.Collapsed;
                lgCBank.Visibility = System.Windows.Visibility.Collapsed;
                layoutGroup5.Visibility = System.Windows.Visibility.Collapsed;

                layoutItem7.Width = layoutItem8.Width = 170;
                dtxtEnddate.Width = 100;

                layoutItemfinyear.Visibility = cboFinyear.Visibility = System.Windows.Visibility.Visible;
                BtnBasic.EnableButton(AppControls.ButtonType.filter, false);

                vwCashBankSumry.ReportCode = "604";
                vwCBankSumry.ReportCode = "605";

                gcBankCode.Visible = false;
                gcBankCode.ShowInColumnChooser = false;
                gcBankName.Visible = false;
                gcBankName.ShowInColumnChooser = false;
                gcCBankCode.Visible = false;
                gcCBankCode.ShowInColumnChooser = false;
                gcCBankName.Visible = false;
                gcCBankName.ShowInColumnChooser = false;
            }
            else
            {
                layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                layoutItem8.Width = 190;
                dtxtEnddate.Width = 90;
                lybankname.Width = 410;
                cboFinyear.Width = 90;
                layoutGroup4.Width = 570;
                layoutItemfinyear.Margin = new System.Windows.Thickness(-25, 0, 0, 0);
                lgCBankSmry.Visibility = System.Windows.Visibility.Collapsed;
                BtnBasic.EnableButton(AppControls.ButtonType.filter, false);
                BtnBasic.EnableButton(AppControls.ButtonType.Help, false);
                BtnBasic.EnableButton(AppControls.ButtonType.ReportEntry, false);
            }
        }

        /// <summary>
        /// Binds each toolbar action to its handler. Every lambda returns true after its handler
        /// runs, even when the handler exits early, as the import does when its prompt is declined.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            BtnBasic.ExportFunc = () => { BtnBasic_ExportClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BasicButtons.OkFunc = () => { BasicButtons_OkClick(); return true; };

            BtnBasic.ImportFunc = () => { ImortClick(); return true; };
        }

        /// <summary>
        /// Marks register rows named in a pipe-separated file. For brcashbkreg1160 the click is
        /// written to option history before the prompt, so a declined import is still logged.
        /// </summary>
        private void ImortClick()
        {
            if (MenuName.Equals("brcashbkreg1160"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Cash : Bank Register - Normal Register - Import Click", 1160, null);
            }

            var loRes = AppControls.MessageHelper.Show("Do you want to Import record ?", "Import Record ", MsgBoxBtnType.YesNo);
            if (loRes == ErrorWindow.Result.Yes)
            {
                OpenFileDialog openFile = new OpenFileDialog() { Filter = "All files (*.*)|*.*" };
                openFile.Multiselect = false;
                if (openFile.ShowDialog() == true)
                {
                    IsLoading = true;
                    // The first loop pass reads nothing and only advances liLineNo. Every line is
                    // processed from the second pass on, so liLineNo then equals the one-based
                    // number of the line being handled, which is the number the error message
                    // quotes.
                    StreamReader sr = new StreamReader(openFile.OpenFile());
                    int liLineNo = 0;
                    string lcError = string.Empty;
                    try
                    {
                        while (!sr.EndOfStream)
                        {
                            if (liLineNo > 0)
                            {
                                var line = sr.ReadLine();
                                if (line == null)
                                    lcError += "This is not a valid file";
                                if (line.IndexOf("|") < 0)
                                    lcError += "File Format incorrect";
                                // A line without a pipe stops the whole import with the collected
                                // message. Rows already marked by earlier lines stay marked, but
                                // the grid is not rebound.
                                if (!string.IsNullOrWhiteSpace(lcError))
                                {
                                    AppControls.MessageHelper.Show(lcError, "File Error", ccboCbcode);
                                    IsLoading = false;
                                    return;
                                }

                                string[] split = line.Split(new Char[] { '|' });
                                // The first field is compared with CBNUMBER after both are
                                // trimmed, and only unreconciled rows, those with BANKRECO 0, are
                                // marked. Every matching row is marked, and a later line with the
                                // same number overwrites the narrations. For example, 123|a|b|c|d
                                // marks row 123 and sets its four narrations to a, b, c and d.
                                foreach (GetCashBankDetail item in loCashBankData)
                                {
                                    if (item.CBNUMBER.Trim() == split[0].Trim() && item.BANKRECO == 0)
                                    {
                                        item.ChkGrdSelect = true;
                                        if (chkentireNarration.IsChecked == false)  // IF NOT ENTIRE IS CHECK
                                        {
                                            // Narrations are copied only when field 1 is not
                                            // blank. Fields 2 to 4 are then read without checks,
                                            // so a line with fewer than five fields throws and
                                            // lands in the catch below with its line number.
                                            if (!string.IsNullOrWhiteSpace(split[1]))
                                            {
                                                nchkEntNarr = 3;
                                                item.cNarration1 = Convert.ToString(split[1]);
                                                item.cNarration2 = Convert.ToString(split[2]);
                                                item.cNarration3 = Convert.ToString(split[3]);
                                                item.cNarration4 = Convert.ToString(split[4]);
                                            }
                                        }
                                    }
                                }

                            }
                            liLineNo++;
                        }

                        // Clearing ItemsSource before assigning the same list again makes the grid
                        // reload the changed rows. Assigning the same reference alone may not
                        // refresh it.
                        grdCashBank.ItemsSource = null;
                        grdCashBank.ItemsSource = loCashBankData;
                        IsLoading = false;
                    }
                    catch (Exception ex)
                    {
                        IsLoading = false;
                        AppControls.MessageHelper.Show(ex.Message + "\nFile not in proper format." +
                                                        "\nError on line number:" + liLineNo, "Error in File", ccboCbcode);
                        return;
                    }

                }

            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut list that InfoClick displays. The Export entry carries a table name
        /// in STr4: CASHBANKSUMMARY for brCashBankDe942, CASHBANKREGISTER for register options, and
        /// an empty string for brCashBankDe944. Export is hidden for both summary options, and
        /// Import is listed only for brcashbkreg1160.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> _ShortKey = new List<AppControls.tbllds>();
            string _tableName = string.Empty;

            if (MenuName == "brCashBankDe942" || MenuName == "brCashBankDe944")
            {
                if (MenuName == "brCashBankDe942")
                    _tableName = "CASHBANKSUMMARY";
                BtnBasic.ShowExport = false;
            }
            else
                _tableName = "CASHBANKREGISTER";

            _ShortKey.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            _ShortKey.Add(new AppControls.tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = _tableName });
            _ShortKey.Add(new AppControls.tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            _ShortKey.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (MenuName.Equals("brcashbkreg1160")) _ShortKey.Add(new AppControls.tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            ShortcutKeyInfo.FillGrid(_ShortKey, true);
        }

        /// <summary>
        /// Requests the register data for the fixed menu ID 89 and the year in the year box, or
        /// CurrentCompany.FinancialYear when that box is empty. Each call replaces mClient with a
        /// new client, and the result arrives in mClient_getCashBankRegiCompleted. IsLoading is set
        /// only after the request has started.
        /// </summary>
        private void FillViewData()
        {
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getCashBankRegiCompleted += mClient_getCashBankRegiCompleted;
            int nmenuID = 89;
            mClient.getCashBankRegiAsync(nmenuID, "", string.IsNullOrEmpty(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text, null);
            IsLoading = true;
        }

        #endregion
    }
}
