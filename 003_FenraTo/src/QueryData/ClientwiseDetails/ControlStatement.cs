/*
 * Builds a screen that shows client control statement rows in grConClientControl, with date
 * pickers, selection criteria and sub-query choices, and connects the nav bar buttons to their
 * handlers. The constructor first disables the date pickers and main buttons, then starts two
 * asynchronous service calls: one for exchange preferences and one for the previous financial
 * year. When the exchange preference reply arrives with rows, its codes rename six grid columns
 * and the inputs are enabled again. The SMS handler takes visible grid rows that have a mobile
 * number, an SMS flag of "Y" and a message, and opens a dialog listing them by client name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.Globalization;


using AppControls;
using Microsoft.VisualBasic;

using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using TalteTra;
using DevExpress.Xpf.Core;

using MessageBox = DevExpress.Xpf.Core.DXMessageBox;
using FenraTo.MainReports;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;

namespace FenraTo.QueryData.ClientwiseDetails
{
    public partial class ControlStatement : BaseControl, IBaseControl
    {
        private List<GetRegionMaster> _Regioncode;
        private List<GetBranchMaster> _Branchcode;
        private List<GetZonalMaster> _ZonalMaster;
        private List<GetFamilyMaster> _Familycode;
        private List<GetSubfamily> _SubFamilycode;
        private List<GetTeamLeaderMaster> _TeamLeadercode;
        private List<GetIntroducerMaster> _Introducercode;
        private List<GetRelationshipMaster> _Relationshipcode;
        private List<GetDealerMaster> _Dealercode;
        private string PreFinancialYear;

        /// <summary>
        /// Default reporting range: the start comes from the company's financial-year start, and
        /// the end is two days after the moment the screen is built.
        /// </summary>
        DateTime tdStartdate; DateTime tdEnddate;
        private string DfinancialStartdate;

        /// <summary>
        /// The six selection criteria bound to cboSelectionCriteria; the constructor preselects the
        /// entries at index 1 and 2.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null;

        public bool IsEntireCompany = false;
        public bool IsEntireZone = true;
        public bool IsEntireRegion = true;
        public bool IsEntireBranch = true;

        public bool _CtrlPressed = false;

        public string lcFileName = string.Empty;

        byte[] mZipFile = null;


        protected internal List<ClientControl> _lstClientControl = null;
        bool _Shift = false;

        public string lcDataFile = string.Empty;
        public int lnEntireZone = 0;
        public string lcZoneFilter = "";
        public int lnIgnoreFirmNumber = 0;
        public string lcFirmFilter = "";
        public int lnEntireRegion = 0;
        public string lcRegionFilter = "";
        public int lnEntireBranch = 0;
        public string lcBranchFilter = "";
        public string lcReportFile = "";

        LayoutSC lcLayout = new LayoutSC();

        /// <summary>
        /// Exchange codes used in the six Dr:Cr column headers. Each keeps its default until the
        /// preference reply supplies a code for that rank, and lcOtherexchange collects the codes
        /// ranked seventh and beyond.
        /// </summary>
        private string lcFirstexchange = "Ex";
        private string lcSecondexchange = "Ex";
        private string lcThirdexchange = "Ex";
        private string lcFourthexchange = "Ex";
        private string lcFifthexchange = "Ed";
        private string lcSixthexchange = "Ex";
        private string lcOtherexchange = "Ex";
        private string AccountName = string.Empty;
        private string AccountCode = string.Empty;
        private int lo_ColCntr = 0;
        private GridColumn lo_SlctClmn = null;
        /// <summary>
        /// Client for the exchange preference call. It is separate from mclient, which fetches the
        /// previous financial year.
        /// </summary>
        private QuanevoDataServiceClient mClient = null;
        private MyServiceClient mDos = null;
        private List<ClientControl> mClientControl = null;
        private DXWindow WndAdvSelection1 = null;
        private DXWindow wndPrintOption1 = null;
        private LDSendSMS gcSMS = null;
        private FinanceScreen sRepWndFinScr = null;
        private AddonServiceClient mOptionHistory = null;
        private MainReportsServiceClient mclient = null;
        private List<GetSetupParameters> listFinyear = null;

        /// <summary>
        /// Order matters here: the nav bar delegates and the disabled state are set before the
        /// service calls start, so the main buttons stay unusable until the exchange reply enables
        /// them. Any exception is logged, and the remaining setup after the failing line is
        /// skipped.
        /// </summary>
        public ControlStatement()
        {
            try
            {
                InitializeComponent();
                _CurrActionControl = this.navCrud;

                ButtonFuncCall();
                ButtonPrintFuncCall();
                ButtonAdvnFuncCall();
                // A marquee style animates the bar without needing a known percentage.
                prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                ControlDisable();
                FillHeaderData();
                FillViewData();
                GridColumnGenerator();
                // The firm filter defaults to the current company's firm number.
                lcFirmFilter = CurrentCompany.Firmnumber;
                SelCri = new List<GetMarRiskMonitor>();
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore Sub-Broker A/c" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Apply Credit in Margin A/c" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Logical Stocks" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Stocks Till Date" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Product Classification" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Approved Scrips" });
       
                // "Apply Credit in Margin A/c" and "Include Logical Stocks" start out selected.
                cboSelectionCriteria.SelectedItems.Add(SelCri[1]);
                cboSelectionCriteria.SelectedItems.Add(SelCri[2]);
   
                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ValueMember = "Criteria";
                cboSelectionCriteria.ItemsSource = SelCri;

                // FinStartdate must be in exactly dd/MM/yyyy form. ParseExact throws on any other
                // shape, which lands in the catch below and skips the rest of the setup.
                tdStartdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                tdEnddate = DateTime.Now.AddDays(2);
                ddpStartDate.EditValue = tdStartdate;
                ddpEndDate.EditValue = tdEnddate;
                // The SPAN, POA and market dates default to today with no time part.
                ddpSPANDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpPOADate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpMarketDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // The SMS button starts disabled.
                navCrud.EnableButton(AppControls.ButtonType.SMS, false);
              
                // The sub-query list starts on its first entry, "Family".
                cboSubQueryCriteria.ItemsSource = GetSubQueryData();
                cboSubQueryCriteria.SelectedIndex = 0;
                FillData();
                ShortCutBind();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the previous financial year asynchronously, with the reply handled by
        /// mClient_getPreFinancialYearCompleted. IsLoading is raised only after the request has
        /// been sent.
        /// </summary>
        private void FillViewData()
        {
            mclient = ServiceFactory.CreateMainReportsClient();
            mclient.getPreFinancialYearCompleted += new EventHandler<getPreFinancialYearCompletedEventArgs>(mClient_getPreFinancialYearCompleted);
            mclient.getPreFinancialYearAsync("");
            base.IsLoading = true;
        }

        /// <summary>
        /// Each delegate runs its handler and then returns true, whatever the handler did.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.OkFunc = () => { BasicButtons_AdvSelClick(); return true; };
            navCrud.RefreshFunc = () => { BasicButtons_RefreshClick(); return true; };
            navCrud.PrintFunc = () => { btnBasic_PrintClick(); return true; };
            navCrud.ExportToExcelFunc = () => { BasicButtons_ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoWindow_Click(); return true; };
            navCrud.SMSFunc = () => { Btn_SMSClick(); return true; };
        }

        /// <summary>
        /// The OK button on the print options bar runs BasicButtons_OkClick.
        /// </summary>
        private void ButtonPrintFuncCall()
        {
            navPrntCrud.OkFunc = () => { BasicButtons_OkClick(); return true; };
        }
        /// <summary>
        /// The OK button on the advanced selection bar confirms the client search.
        /// </summary>
        private void ButtonAdvnFuncCall()
        {
            navAdvnCrud.OkFunc = () => { btnSrchClientCnfm_Click(); return true; };
        }

        /// <summary>
        /// Needs data in the grid first: when ItemsSource is null, it shows a prompt to refresh
        /// instead of opening the dialog.
        /// </summary>
        private void Btn_SMSClick()
        {
            if (grConClientControl.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the SMS action, together with the displayed start and end dates, before
                // the dialog opens.
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise Details - Control Statement - SMS Click, Start Date: " + ddpStartDate.DisplayText + " End Date: " + ddpEndDate.DisplayText,1256, null);

                gcSMS = new LDSendSMS();
                gcSMS.Width = 1060;
                gcSMS.Height = 600;
                gcSMS.nReportCode = 1;
                gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;

                gcSMS.GridControl.ShowLoadingPanel = true;

                List<ClientControl> _lstTempClientControl = new List<ClientControl>();
                // Only VisibleItems are copied, so rows hidden by grid filtering are never offered
                // for SMS.
                foreach (ClientControl _lst in grConClientControl.VisibleItems)
                {
                    _lstTempClientControl.Add(_lst);
                }
                List<SMSSEND> ldt = null;

                // The dialog opens whenever at least one row is visible, even if the filter below
                // leaves it an empty list.
                if (_lstTempClientControl != null && _lstTempClientControl.Count > 0)
                {
                    ldt = null;
                    // A row qualifies only with a non-empty mobile, CSENDSMS equal to "Y" and a
                    // non-empty message. For example, three visible rows where one has CSENDSMS
                    // "N" and one has an empty message give a one-row list. Each entry starts with
                    // NSelect true and an empty status.
                    ldt = _lstTempClientControl.Where(a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != "").Select(a => new SMSSEND
                    {
                        CCLIENTCODE = a.ClientCode,
                        CCLIENTNAME = a.ClientName,
                        CMOBILE = a.CMOBILE,
                        CMESSAGE = a.CSMSMESSAGE,
                        CSTATUS = "",
                        NSelect = true
                    }
                    ).OrderBy(a => a.CCLIENTNAME).ToList();
                    gcSMS.GridControl.ItemsSource = ldt;
                    // ShowDialog blocks until the SMS window closes, so the loading panel is
                    // cleared only after that.
                    gcSMS.ShowDialog();
                    gcSMS.GridControl.ShowLoadingPanel = false;
                }
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }

        /// <summary>
        /// Fills the status and order-by combo boxes. Status defaults to "All Clients" (index 2)
        /// and order to "Alphabetical" (index 0).
        /// </summary>
        private void FillData()
        {
            List<tblld> ldt = new List<tblld>();

            ldt.Add(new tblld() { Str1 = "Debtors" });
            ldt.Add(new tblld() { Str1 = "Creditors" });
            ldt.Add(new tblld() { Str1 = "All Clients" });

            this.cboStatusSelection.ValueMember = "Str1"; this.cboStatusSelection.DisplayMember = "Str1";
            this.cboStatusSelection.SelectedIndex = 2;
            this.cboStatusSelection.ItemsSource = ldt;

            List<tblld> ldtOrderData = new List<tblld>();
            ldtOrderData.Add(new tblld() { Str1 = "Alphabetical" });
            ldtOrderData.Add(new tblld() { Str1 = "Debit-Credit" });
            ldtOrderData.Add(new tblld() { Str1 = "Code Wise" });

            this.cboOrderDataBy.ValueMember = "Str1"; this.cboOrderDataBy.DisplayMember = "Str1";
            this.cboOrderDataBy.SelectedIndex = 0;
            this.cboOrderDataBy.ItemsSource = ldtOrderData;
        }

        /// <summary>
        /// Fetches the exchange preferences and uses them to label the exchange Dr:Cr columns. The
        /// surrounding try covers only the subscription and the call; the handler runs later,
        /// outside it.
        /// </summary>
        private void FillHeaderData()
        {
            try
            {
                base.IsLoading = true;

                mClient = ServiceFactory.CreateQuanevoDataClient();

                mClient.ClientControlExchPrefCompleted +=
                    (src, e) =>
                    {
                        List<ListContainer> lstContainer;
                        // Both checks must pass. Otherwise no headers change, the controls stay
                        // disabled, and only IsLoading is cleared at the end.
                        if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lstContainer))
                        {
                            List<ExchPreference> ldt = DeCompressor.Execute<List<ExchPreference>>(lstContainer[0].ListItem, "");
                            // Sorting by NPREFERENCE ascending makes the lowest-ranked exchange
                            // fill the first header.
                            var ldtData = ldt.OrderBy(f => f.NPREFERENCE);

                            int cnt;
                            if (ldt.Count > 0)
                            {
                                // Ranks 0 to 5 fill the six named slots. With four preferences,
                                // the first four slots are replaced and the fifth and sixth keep
                                // their defaults.
                                for (cnt = 0; cnt <= ldtData.Count() - 1; cnt++)
                                {
                                    if (cnt == 0)
                                        lcFirstexchange = ldtData.ToList()[cnt].CODE;
                                    if (cnt == 1)
                                        lcSecondexchange = ldtData.ToList()[cnt].CODE;
                                    if (cnt == 2)
                                        lcThirdexchange = ldtData.ToList()[cnt].CODE;
                                    if (cnt == 3)
                                        lcFourthexchange = ldtData.ToList()[cnt].CODE;
                                    if (cnt == 4)
                                        lcFifthexchange = ldtData.ToList()[cnt].CODE;
                                    if (cnt == 5)
                                        lcSixthexchange = ldtData.ToList()[cnt].CODE;
                                }

                                // Codes from the seventh rank on are appended to lcOtherexchange,
                                // each followed by a comma. For example, eight preferences add the
                                // seventh and eighth codes.
                                for (cnt = 6; cnt <= ldtData.Count() - 1; cnt++)
                                {
                                    lcOtherexchange = lcOtherexchange + ldtData.ToList()[cnt].CODE + ",";
                                }
                                // Removes the trailing comma left by the loop above.
                                if (lcOtherexchange.Length > 1)
                                    lcOtherexchange = lcOtherexchange.Substring(0, lcOtherexchange.Length - 1);
                                else
                                    lcOtherexchange = "OtherDrCr";

                                // Grid columns 4 to 9 take the six exchange codes in rank order,
                                // trimmed and followed by "  Dr:Cr". The grid must have at least
                                // ten columns when this runs.
                                this.grConClientControl.Columns[4].Header = lcFirstexchange.Trim() + "  Dr:Cr";
                                this.grConClientControl.Columns[5].Header = lcSecondexchange.Trim() + "  Dr:Cr";
                                this.grConClientControl.Columns[6].Header = lcThirdexchange.Trim() + "  Dr:Cr";
                                this.grConClientControl.Columns[7].Header = lcFourthexchange.Trim() + "  Dr:Cr";
                                this.grConClientControl.Columns[8].Header = lcFifthexchange.Trim() + "  Dr:Cr";
                                this.grConClientControl.Columns[9].Header = lcSixthexchange.Trim() + "  Dr:Cr";

                                // Only a successful reply with at least one row enables the
                                // inputs. An empty reply leaves the screen disabled.
                                base.IsLoading = false;
                                ControlEnable();
                            }
                        }
                        // IsLoading is cleared here for every reply, whatever the outcome above.
                        base.IsLoading = false; 
                    };
                // The handler is subscribed before the call, so the reply cannot arrive unhandled.
                mClient.ClientControlExchPrefAsync(null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

       /// <summary>
       /// Turns on the five date pickers and the Refresh, Query, Print and Export buttons. It does
       /// not change the SMS button.
       /// </summary>
       public void ControlEnable()
        {

            try
            {
                ddpStartDate.IsEnabled = true;
                ddpEndDate.IsEnabled = true;
                ddpSPANDate.IsEnabled = true;
                ddpPOADate.IsEnabled = true;
                ddpMarketDate.IsEnabled = true;

                navCrud.EnableButton(AppControls.ButtonType.Refresh, true);
                navCrud.EnableButton(AppControls.ButtonType.Query, true);
                navCrud.EnableButton(AppControls.ButtonType.Print, true);
                navCrud.EnableButton(AppControls.ButtonType.ExportToExcel, true);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Reverse of ControlEnable, used in the constructor so that nothing can be queried before
        /// the exchange preferences arrive.
        /// </summary>
        public void ControlDisable()
        {
            try
            {
                ddpStartDate.IsEnabled = false;
                ddpEndDate.IsEnabled = false;
                ddpSPANDate.IsEnabled = false;
                ddpPOADate.IsEnabled = false;
                ddpMarketDate.IsEnabled = false;

                navCrud.EnableButton(AppControls.ButtonType.Refresh, false);
                navCrud.EnableButton(AppControls.ButtonType.Query, false);
                navCrud.EnableButton(AppControls.ButtonType.Print, false);
                navCrud.EnableButton(AppControls.ButtonType.ExportToExcel, false);
                
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The six grouping options offered in cboSubQueryCriteria, in display order.
        /// </summary>
        private List<string> GetSubQueryData()
        {
            return new List<string>() 
                                { 
                                                                        "Family",                                                                     
                                                                        "Sub Group",  
                                                                        "Team Leader",
                                                                        "Introducer",
                                                                        "Relationship Manager",
                                                                        "Dealer"
                                };
        }
    }

}
