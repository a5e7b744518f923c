/*
 * Builds a financial report screen whose title, report code and visible layout items all depend on
 * the option-type string given to the constructor, which is kept in lcOptionType and read again by
 * later handlers. The constructor sets up the layout, wires toolbar actions to click handlers and
 * then runs the column, detail and shortcut setup in a fixed order. Flag fields mirror the filter
 * check boxes and CheckEditClick turns them into enabled states for the lookups. Choosing an
 * output type with OkClick passes a pair of mode strings to OptionSelect. GetChildren walks the
 * visual tree so TextEnable can re-enable controls by name prefix.
 */
using System; 
using System.Collections.Generic; 
using System.Linq; 
using System.Linq.Expressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Reflection; 
using System.ServiceModel; 
using System.IO;
using System.Diagnostics;
using System.Windows.Threading;

using AppControls;  
using FenraTo.AddonProxy;  
using FenraTo.ReportDataProxy;     
using FenraTo.MainReportProxy;
using LD.Report;
using Model;

namespace FenraTo.MainReport.PLStatement
{
    /// <summary> 
    /// Interaction logic for PLPeriodicalBalance.xaml 
    /// </summary> 
    /// 
    public partial class PLPeriodicalBalance : BaseControl, IBaseControl
    {
        #region Fields & Properties         
        /// <summary>
        /// The chk*Flag fields below drive CheckEditClick, where each one enables or disables its
        /// matching lookup; chkFirmFlag starts true, so the firm lookup is enabled on the first
        /// call and the others are disabled.
        /// </summary>
        List<tblld> loSoftwareTyp = null;
        List<GetMarRiskMonitor> SelCri = null;
        MainReportsServiceClient loWebSrv = null; 
        AddonServiceClient mOptionHistory = null;     
        MyServiceClient loRptSrv = null;  
        SearchBox grdColumnGenerate;    
        BaseDXWindow PeriodicalBalancePrintFile;
        List<GetRegionMaster> _Regioncode = null; 
        List<GetBranchMaster> _Branchcode = null;
        List<GetZonalMaster> _ZonalMaster = null;
        List<getExchangemaster> _ExchCode = null;
        /// <summary>
        /// Holds the output choices shown in cboOutPut; the order of the items added in
        /// GetOutputType must match the index checks in OkClick.
        /// </summary>
        List<tblld> Ecode = new List<tblld>();  
        List<tbllds> lstShortcutInfo = new List<tbllds>();  

        List<ListContainer> mList = null;
        FenraTo.MainReports.FinanceScreen sRepWndFinScr = null; 
        FenraTo.MainReports.TrialBalance sRepWndTrialBlScr = null; 
        ReportPreviewModel dxReport = null;
        List<ListContainer> lo = null;
        List<GetBranchMaster> _GetBranchMaster = null;
        List<GetBranchMaster> _CountBranch = null;
        List<GetRegionMaster> _Count = null;
        List<GetRegionMaster> _GetRegionMaster = null;
        List<GetSetupParameters> listfinyear = new List<GetSetupParameters>(); 
        bool _CtrlPressed = false;        
        bool SortingFlag = false;
        bool chkExchFlag = false;
        bool chkProdFlag = false;
        bool chkZoneFlag = false; 
        bool chkFirmFlag = true;  
        bool chkBranchFlag = false;
        bool chkRegionFlag = false;
        int lnEntireZone = 0;
        int lnEntireRegion = 0;
        int lnEntireBranch = 0;
        int lnEntireExchange = 0;
        int lnEntireProduct = 0;
        int nAspUniqueId = 0;
        int tnAngleSelection = 0; 
        int tnIgnorefirmnumber = 0;
        int tnDatasessionid = 0;
        int tnIgnoreExchange = 0;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty; 
        string lcColumnVisible = string.Empty; 
        string lcColumnSummary = string.Empty;
        string MenuName = string.Empty; 
        string MainMenu = string.Empty; 
        string lcReportSelect = string.Empty; 
        string lcOptionType = string.Empty; 
        public string lcZoneCode; 
        public string lcZoneFilter = string.Empty;
        public string lcRegionFilter = string.Empty; 
        public string lcFirmFilter = string.Empty;
        public string lcBranchFilter = string.Empty;
        public string lcExchangeFilter = string.Empty;
        public string lcProductFilter = string.Empty;
        public string lcIudsstring = string.Empty;
        string tcMainString = string.Empty;
        string tcSubString = string.Empty;
        string _loProductName = string.Empty;
        string tcZoneFilter = string.Empty;
        string tcRegionFilter = string.Empty;
        string tcBranchFilter = string.Empty;
        string tcExchangeCode = string.Empty;
        string tcProductFilter = string.Empty;
        string tcFirmFilter = string.Empty;
        string lcLastFinYear = string.Empty;
        string lcExchangevalue = string.Empty;
        string lcBranchValue = string.Empty;
        string tcDbfalias = string.Empty;
        string lcFirmvalue = string.Empty; 
        string _ProductValue = string.Empty;
        string loAccountCode = string.Empty; 
        string loAccountName = string.Empty;
        string lcAccountCode = string.Empty;
        string lcZoneMessage = string.Empty;
        string lcRegionMessage = string.Empty;
        string lcBranchMessage = string.Empty;
        string lcExchMessage = string.Empty;
        string lcProductMessage = string.Empty;
        string lcFirmMessage = string.Empty;
        string sRepHdr = string.Empty;
        string lcExcelFilename = string.Empty;
        string lcSheetName = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string PreFinancialYear = string.Empty;
        #endregion          
        #region Constructor       
        public PLPeriodicalBalance(string tcOptionType)
        { 

            // Stored before anything else, because the title, the report code, the layout
            // visibility and the popup handler all branch on this value.
            lcOptionType = tcOptionType; 
            // Picks the tab title from the option type, for example "PLStatemen2682" gives "State
            // Wise - Profit & Loss", "BalanceShe1925" gives "Balance Sheet", and any type not
            // listed, such as "PLStatemen1942", falls through to "Schedule".
            TabHeader = lcOptionType == "PLStatemen2682" ? "State Wise - Profit & Loss" : lcOptionType == "PLStatemen1917" | lcOptionType == "PLStatemen2682" | lcOptionType == "PLStatemen1919" ? "Profit & Loss" : lcOptionType == "BalanceShe1923" | lcOptionType == "BalanceShe1925" ? "Balance Sheet" : "Schedule"; 
            // Must run before any named control is used, since the assignments and event hookups
            // that follow need the controls it creates.
            InitializeComponent();           
            _CurrActionControl = BtnBasic;
            cboSelectionCriteria.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboSelectionCriteria_PopupClosed); 
            if (lcOptionType == "Schedule1920" || lcOptionType == "Schedule1922")
            {
                // The two schedule option types have no debit/credit total section, so that layout
                // item is hidden.
                lytDrCrTotal.Visibility = System.Windows.Visibility.Collapsed;
            }
            if (lcOptionType == "PLStatemen2682")
            {
                lystate.Visibility = layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                // Sets the report code for the grid. Option types that match none of the branches
                // below keep whatever code the grid already has.
                grVwPBalanceView.ReportCode = "761";
            }
            else if (lcOptionType == "Schedule1922")
                grVwPBalanceView.ReportCode = "359";
            else if (lcOptionType == "Schedule1920")
                grVwPBalanceView.ReportCode = "758";
            else if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen1919" || lcOptionType == "PLStatemen1942" || lcOptionType == "BalanceShe1923" || lcOptionType == "BalanceShe1925")
            {
                    // Only "PLStatemen1917" shows the selection-criteria item and hides the
                    // previous-year label, while every type in this group shows the financial-year
                    // picker.
                    if (lcOptionType == "PLStatemen1917")
                    {
                        lytSelectionCrt.Visibility = System.Windows.Visibility.Visible;
                        lblPrvYear.Visibility = System.Windows.Visibility.Collapsed;
                    }
                    layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                // Inside this group, "PLStatemen1917" is the only type that is not matched here,
                // so it ends up with the else code "760".
                if (lcOptionType == "PLStatemen1919")
                    grVwPBalanceView.ReportCode = "357";
                else if (lcOptionType == "PLStatemen1942")
                    grVwPBalanceView.ReportCode = "360";
                else if (lcOptionType == "BalanceShe1923")
                    grVwPBalanceView.ReportCode = "759";
                else if (lcOptionType == "BalanceShe1925")
                    grVwPBalanceView.ReportCode = "358";
                else
                    grVwPBalanceView.ReportCode = "760";
            } 
            // These setup calls run after the report code has been assigned and before focus is
            // set, so the grid and lookups are prepared with the code chosen above.
            CrudNavigation(); 
            GridColumnGenerator();
            FillDetails(); 
            ShortCutBind();  
            chkZone.Focus(); 
        }
        void cboSelectionCriteria_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // When the chosen criteria include DP balances, the zone, region and branch filters
            // cannot be used, so both their check boxes and their lookups are disabled; any other
            // choice enables all six again.
            if (cboSelectionCriteria.Text.Contains("Include DP Balances"))
            {
                chkZone.IsEnabled = false;
                cbcZone.IsEnabled = false;
                chkRegion.IsEnabled = false;
                leRegion.IsEnabled = false;
                chkBranch.IsEnabled = false;
                leBranch.IsEnabled = false;
            }
            else
            {
                chkZone.IsEnabled = true;
                cbcZone.IsEnabled = true;
                chkRegion.IsEnabled = true;
                leRegion.IsEnabled = true;
                chkBranch.IsEnabled = true;
                leBranch.IsEnabled = true;

            }
            if (cboSelectionCriteria.Text.Contains("Previous Year Comparison"))
            {
                // Only these three option types have previous-year columns, so the comparison
                // criterion shows or hides them and other types ignore it.
                if (lcOptionType == "PLStatemen1919" | lcOptionType == "BalanceShe1925" | lcOptionType == "Schedule1922")
                {
                    SetColumnVisible(true);
                }  
            }
            else
            {
                if (lcOptionType == "PLStatemen1919" | lcOptionType == "BalanceShe1925" | lcOptionType == "Schedule1922")
                {
                    SetColumnVisible(false);
                } 
            }

        }
        #endregion 
        #region Function       
        void CrudNavigation()
        {
            // Each toolbar delegate calls the matching click handler with null sender and
            // arguments, so those handlers must not read either one. Every delegate returns true
            // once its handler returns.
            BtnBasic.RefreshFunc = () =>
            {
                btnRfrsh_Click(null, null);
                return true;
            };
            BtnBasic.ExportToExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            BtnBasic.PrintFunc = () =>
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            BtnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        #endregion
        #region Command Button Events
        public void GetOutputType()
        {
            // Each call appends these four entries to Ecode, and their positions 0 to 3 are the
            // indexes that OkClick maps to print modes.
            Ecode.Add(new tblld { Str1 = "Print" });
            Ecode.Add(new tblld { Str1 = "File" });
            Ecode.Add(new tblld { Str1 = "Dos Preview" });
            Ecode.Add(new tblld { Str1 = "Window Preview" });   
            cboOutPut.ValueMember = "Str1"; 
            cboOutPut.DisplayMember = "Str1"; 
            // Index 3 selects "Window Preview" as the default output.
            cboOutPut.SelectedIndex = 3;
            cboOutPut.ItemsSource = Ecode; 
            // Focus is queued on the dispatcher rather than set directly, so it runs after the
            // current UI work has finished.
            Dispatcher.BeginInvoke(() => { cboOutPut.Focus(); });
        }       
        void OkClick()
        {
            try
            {
                // A file output needs a name. The check clears IsLoading before returning, so the
                // screen is not left in a loading state.
                if (ctxtFilename.Text == string.Empty && cboOutPut.Text == "File")
                {
                    MessageHelper.Show("File Name cannot be left Empty", "Message", ctxtFilename);
                    IsLoading = false; return;
                    
                }
                
                if (ctxtFilename.Text == string.Empty)
                {
                    // Any output other than File with no name falls back to "PLREPORT", so
                    // OptionSelect always receives a non-empty file name.
                    ctxtFilename.Text = "PLREPORT"; 
                }
                // Maps the combo index to the mode pair: 0 gives ("Print","Print"), 1 gives
                // ("Print","File"), 2 gives ("Print","Preview") and 3 gives ("Preview",""). Any
                // other index does nothing.
                if (cboOutPut.SelectedIndex==0)
                {
                    OptionSelect("Print", "Print");
                }
                else if (cboOutPut.SelectedIndex == 1)
                {
                    OptionSelect("Print", "File");
                }
                else if (cboOutPut.SelectedIndex == 2)
                {
                    OptionSelect("Print", "Preview");                  
                }
                else if (cboOutPut.SelectedIndex == 3)
                {
                    OptionSelect("Preview", "");
                }
               
            }
            catch (Exception ex)
            {
                // Any failure is shown to the user and IsLoading is reset, just as on the
                // validation path.
                MessageHelper.Show(ex.Message); IsLoading = false;
            }
        }

        #endregion 
        #region Check Edit Click  

        public void CheckEditClick()
        {
            // Each lookup's enabled state simply follows its flag, so this method must be called
            // again after a flag changes for the screen to match.
            if (chkExchFlag == true)
            {
                cbcExchange.IsEnabled = true;
            }
            else
            {
                cbcExchange.IsEnabled = false;
            }
            if (chkZoneFlag == true)
            {
                cbcZone.IsEnabled = true;
            }
            else
            {
                cbcZone.IsEnabled = false;
            }
            if (chkFirmFlag == true)
            {
                cbcFirm.IsEnabled = true;
            }
            else
            {
                cbcFirm.IsEnabled = false;
            }
            if (chkProdFlag == true)
            {
                cbcProduct.IsEnabled = true;
            }
            else
            {
                cbcProduct.IsEnabled = false;
            }
            if (chkBranchFlag == true)
            {
                leBranch.IsEnabled = true;
            }
            else
            {
                leBranch.IsEnabled = false;
            }
            if (chkRegionFlag == true)
            {
                leRegion.IsEnabled = true;
            }
            else
            {
                leRegion.IsEnabled = false;
            }          
                // The date range stays editable whatever the flags say.
                ddpdtStart.IsEnabled = true;
                ddpdtEndTo.IsEnabled = true;          

        }

        #endregion
        #region Textbox Edit Values          

        public void TextEnable()
        {
            try
            {
                // Enables every CheckEdit under the selection layout whose name starts with "chk",
                // and then every LookUpEdit whose name starts with "le".
                foreach (DevExpress.Xpf.Editors.CheckEdit text in GetChildren<DevExpress.Xpf.Editors.CheckEdit>(lyoutCtrl_SCR))
                {
                    // An unnamed control ends the whole method, not just this loop, so any
                    // controls after it, and the lookup loop below, are left as they were.
                    if (string.IsNullOrWhiteSpace(text.Name)) return;
                    // A name shorter than the prefix makes Substring throw, and that exception is
                    // caught and logged below instead of reaching the caller.
                    if (text.Name.Substring(0, 3) == "chk")
                    {
                        text.IsEnabled = true;
                    }

                }
                foreach (DevExpress.Xpf.Grid.LookUp.LookUpEdit text2 in GetChildren<DevExpress.Xpf.Grid.LookUp.LookUpEdit>(lyoutCtrl_SCR))
                {
                    if (string.IsNullOrWhiteSpace(text2.Name)) return;
                    if (text2.Name.Substring(0, 2) == "le")
                    {
                        text2.IsEnabled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are only logged, so the caller gets no signal that some controls may
                // still be disabled.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Returns matching descendants lazily in depth-first pre-order, with each child yielded
        /// before its own descendants. For a panel holding a Border that wraps a CheckEdit, the
        /// Border's subtree is searched and the CheckEdit is returned before the panel's next child
        /// is looked at.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int i=0;
            // The child count is read once, so children added while the caller is still
            // enumerating are not visited at this level.
            int n = VisualTreeHelper.GetChildrenCount(d);
            while (i < n)
            {
                object item = VisualTreeHelper.GetChild(d, i);
                if (item is T) yield return item as T;
                // Recursing on the same child reaches deeper levels; the root passed in is never
                // yielded itself.
                foreach (T each in GetChildren<T>(VisualTreeHelper.GetChild(d, i)))
                    yield return each; 
                i = i + 1;
            } 

        }
        #endregion  

    }
}
