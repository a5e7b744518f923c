/*
 * Runs a transaction statement screen in one of three modes, chosen by the string passed to the
 * constructor: "PoolDetails", "BenDetailsPOA", or anything else, where "BenDetails" also shows a
 * market date. The constructor reshapes the shared grid's columns for the mode. Pageload then
 * resets every filter to its "entire" state and asks the data service for the beneficiary list,
 * whose completion binds one default row as the layout's DataContext. Zone, region, branch,
 * exchange and scrip lookups are fetched only when their "entire" check box is cleared, and
 * choosing zones or regions narrows the lists below them. Refresh validates the dates and loads
 * the grid; Print opens an output dialog whose OK handler sends the same filters to a report
 * preview, a printer, file or text output, or the grid; Excel exports the grid. Most completion
 * handlers detach themselves and clear the loading flag before unpacking the compressed result,
 * and Dispose aborts the clients and releases the fields.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using TalteTra;
using Model;
using System.Reflection;
using QD = FenraTo.QueryDataProxy;
using QE = FenraTo.QueryDataProxy;
using RP = FenraTo.ReportDataProxy;
using RPE = FenraTo.ReportDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo;
using DevExpress.Xpf.Core.WPFCompatibility;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using FenraTo.Web.Reports;

#endregion Using Directives

namespace FenraTo.QuanevoData.DpPool_Details.Transaction_Statement
{
    public partial class BeneficiaryTransactionstmt : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Data service client, recreated by most request paths. Completion handlers detach from
        /// whichever client this field holds when they run, and Dispose aborts the current one.
        /// </summary>
        QueryDataProxy.QuanevoDataServiceClient loData = null;
        /// <summary>
        /// Report service client, created only for the "Window Preview" output. Its completion
        /// handlers also use it to download the generated zip file.
        /// </summary>
        ReportDataProxy.MyServiceClient loWebSrv = null;
        /// <summary>
        /// Client that records an option-history entry on each Excel export. Its completion handler
        /// only detaches itself.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Print-option dialog built on each Print click and hosted in dxZoom. It is set to null
        /// when the zoom window closes.
        /// </summary>
        BillPrintOption usrBillPrintOption = null;
        /// <summary>
        /// Replaced by the sender in the OK handler. The text-output completion handlers read its
        /// OutputIndex and PrintOption later to pick the print type, so it must survive until they
        /// run.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BaseDXWindow dxZoom = null;
        /// <summary>
        /// Replaced with a fresh window on every SearchInfo click, so handlers attached to an
        /// earlier window are not carried over.
        /// </summary>
        LDSearchWindow ClientSearchwindow = new LDSearchWindow();
        /// <summary>
        /// Builds the client search grid's columns from the pipe-delimited strings set in
        /// UDSGridColumnGenerator.
        /// </summary>
        SearchBox grdClUDSColumnGenrte = new SearchBox();
        SearchBox _SearchGrid = null;
        /// <summary>
        /// Holds the three depository choices, filled only in PoolDetails mode.
        /// </summary>
        ComboBoxSource fillcombo = null;
        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Holds the single row that becomes mainlayout's DataContext; ccboExchange_LostFocus
        /// writes the exchange text into element 0.
        /// </summary>
        List<BeneficiaryDetailsSC> _Mainlist = null;
        /// <summary>
        /// Grid rows for the beneficiary modes. Refresh replaces it with an empty list before each
        /// request.
        /// </summary>
        List<BeneficiaryDetailsSC> _MainCllist = null;
        /// <summary>
        /// Beneficiary master list. Each item's NSelect flag drives the DP details text, the
        /// select-all toggle and the filter built in GetScripandBenfilter.
        /// </summary>
        List<GetBenMaster> _Benid = null;
        /// <summary>
        /// Full branch, zone and region lists as last fetched. The lookups may show filtered copies
        /// built from these by checkForZoneFilter and checkForRegionFilter.
        /// </summary>
        List<GetBranchMaster> _Branch = null;
        List<GetZonalMaster> _Zone = null;
        List<GetRegionMaster> _Region = null;
        /// <summary>
        /// Created up front so chkEdit_EditValueChanged can call Count and FirstOrDefault on it
        /// before any exchange fetch. Pageload and the exchange completion both replace it.
        /// </summary>
        List<ExchwithFirm> _Exchange = new List<ExchwithFirm>();
        List<BenTranscriplist> _Scrip = null;
        /// <summary>
        /// Client list loaded by the client search window, used by the branch, region and zone
        /// joins and by UdsSearch_SearchDone.
        /// </summary>
        List<getClientlisttable> _Client = null;
        /// <summary>
        /// Parameter object reused by Refresh and Print in PoolDetails mode; each call overwrites
        /// the filter fields it sets.
        /// </summary>
        PoolDetailsparam param = new PoolDetailsparam();
      
        /// <summary>
        /// Grid rows for PoolDetails mode, unpacked in loData_getPoolDetailsCompleted.
        /// </summary>
        List<modPoolDetails> listpool = new List<modPoolDetails>();
        string OptionCalledFor = string.Empty;
        /// <summary>
        /// SQL condition fragment built by GetScripandBenfilter. An empty value applies no
        /// beneficiary restriction.
        /// </summary>
        string tcBeneficiaryfilter = string.Empty;
        /// <summary>
        /// Either "SCRIP" or "CLIENT". It tells loData_getScripCompleted which result it is
        /// handling, so it must be set before each getScripAsync call.
        /// </summary>
        string tcOption = string.Empty;
        /// <summary>
        /// Mode string that every branch in this class tests; it is set first in the constructor.
        /// </summary>
        string TransStatement = string.Empty;
        /// <summary>
        /// Next value the select-all toggle in PART_GridControl_StartSorting applies. It starts
        /// true, so the first header click selects every beneficiary.
        /// </summary>
        bool SortingFlag = true;

        /// <summary>
        /// Caption of the radio button the client search window raised.
        /// </summary>
        string lcFilter = string.Empty;
        string tcMainstring = string.Empty;
        string Selectedscrip = string.Empty;
        string SelectedZone = string.Empty;
        string selectedRegion = string.Empty;
        string selectedBranch = string.Empty;
        List<GetBranchMaster> _SelectedBranch = null;

        string SelectedBen = string.Empty;
        /// <summary>
        /// Set to "Exchange" only when the exchange box is cleared. Otherwise it stays empty and is
        /// passed empty to getMasterDetAsync.
        /// </summary>
        string selectionCriteria = string.Empty;
        /// <summary>
        /// Items for the selection-criteria combo. The handlers test the combo text against these
        /// same captions.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null;

        /// <summary>
        /// Six parallel pipe-delimited strings, one entry per client search column, filled in
        /// UDSGridColumnGenerator.
        /// </summary>
        private string lcFieldHeader = String.Empty;
        private string lcFieldName = String.Empty;
        private string lnColumnWidth = String.Empty;
        private string lcDataType = String.Empty;
        private string lcColumnVisible = String.Empty;
        private string lcColumnSummary = String.Empty;
        private string passselectedClients = String.Empty;

        private string OrCond = string.Empty;
        private string lcStr = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcColorField = string.Empty;
        private string lcColor = string.Empty;
        private string lcBendpdet = string.Empty;
        private string lcFileNamePreview = string.Empty;
        private string lcAddress = string.Empty;
        /// <summary>
        /// Unpacked result containers, refilled by each completion handler through out parameters.
        /// </summary>
        private List<ListContainer> mContainer = null;
        private List<clsZipFile> mList = null;
        private List<ListContainer> listContainer = null;
        private List<clsZipFile> mclsZipFile = null;
        #endregion Variables

        #region Constructors

        /// <summary>
        /// Sets up the screen for one mode. TransStateType fixes which grid columns show, which
        /// report code the grid view carries, and which service calls Refresh and Print make.
        /// </summary>
        public BeneficiaryTransactionstmt(string TransStateType)
        {
            InitializeComponent();

            TransStatement = TransStateType;

            ShortCutBind();

            // PoolDetails offers only the direct-payout option; the other modes also offer
            // notional entries.
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Include Direct Payout" });
            if (TransStatement != "PoolDetails")
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Include Notional Entries" });
            
            // Display and value both use Criteria, so the combo text holds the captions that later
            // Contains checks look for.
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
         
            // Pool mode hides the DP code picker, shows the depository picker and reorders the
            // leading columns.
            if (TransStatement == "PoolDetails")
            {
                lytdpcode.Visibility = Visibility.Collapsed;
                FillDepoCombo();

                grConIDDetails.Columns["CISINCODE"].VisibleIndex = 0;
                grConIDDetails.Columns["CSCRIPCODE"].VisibleIndex = 1;
                grConIDDetails.Columns["CSCRIPNAME"].VisibleIndex = 2;
                grConIDDetails.Columns["DTRANSACTIONDATE"].VisibleIndex = 3;
                grConIDDetails.Columns["CCLIENTCODE"].VisibleIndex = 4;
                grConIDDetails.Columns["CCLIENTNAME"].VisibleIndex = 5;

                grConIDDetails.Columns["CBENDPCODE"].VisibleIndex = 6;
                grConIDDetails.Columns["CBENDPID"].VisibleIndex = 7;
              
                // Columns 10, 11, 13 and 14 are addressed by position, so this depends on the XAML
                // column order. The non-pool branch below rebinds positions 13 and 14 to other
                // fields.
                grConIDDetails.Columns[10].FieldName = "NSETTLEMENT";
                grConIDDetails.Columns[11].FieldName = "NDEMATTRANSACT";              
                grConIDDetails.Columns[13].FieldName = "NGIVQTY";
                grConIDDetails.Columns[14].FieldName = "NRECQTY";
                grConIDDetails.Columns["NBALANCEQTY"].Visible = false;
                // The chained assignment hides all four of these columns at once.
                grConIDDetails.Columns["NCRQUANTITY"].Visible = grConIDDetails.Columns["NDRQUANTITY"].Visible = grConIDDetails.Columns["CPERSONALDPCODE"].Visible = grConIDDetails.Columns["CPERSONALDPID"].Visible = false;

                // The balance value column is hidden and also taken out of the column chooser, so
                // the user cannot show it again.
                grBalanceVal.Visible = false;
                grBalanceVal.ShowInColumnChooser = false;

                grVwIDDetails.ReportCode = "853";
            }
            else if (TransStatement == "BenDetailsPOA")
            {
                // POA mode hides the depository picker and lays out personal DP ID and code with
                // deposit, withdraw and balance quantities.
                lytdepo.Visibility = Visibility.Collapsed;

                grConIDDetails.Columns["CISINCODE"].VisibleIndex = 0;
                grConIDDetails.Columns["CSCRIPNAME"].VisibleIndex = 1;
                grConIDDetails.Columns["DTRANSACTIONDATE"].VisibleIndex = 2;
                grConIDDetails.Columns["CCLIENTCODE"].VisibleIndex = 3;               
                grConIDDetails.Columns["CCLIENTNAME"].VisibleIndex = 4;
                grConIDDetails.Columns["CPERSONALDPID"].VisibleIndex = 5;
                grConIDDetails.Columns["CPERSONALDPCODE"].VisibleIndex = 6;
                grConIDDetails.Columns["NDRQUANTITY"].VisibleIndex = 7;
                // In this mode the NDRQUANTITY column is shown as Deposit and NCRQUANTITY as
                // Withdraw.
                grConIDDetails.Columns["NDRQUANTITY"].Header = "Deposit";
                grConIDDetails.Columns["NCRQUANTITY"].VisibleIndex = 8;
                grConIDDetails.Columns["NCRQUANTITY"].Header = "Withdraw";                
                grConIDDetails.Columns["NBALANCEQTY"].VisibleIndex = 9;
                grConIDDetails.Columns["NBALANCEQTY"].Header = "Balance";

                //Invisible
                grConIDDetails.Columns["CBENDPCODE"].Visible = false;
                grConIDDetails.Columns["CBENDPID"].Visible = false;
                grConIDDetails.Columns["CSCRIPCODE"].Visible = false;
                grConIDDetails.Columns["CEXCHCODE"].Visible = false;
                grConIDDetails.Columns["CBOOKTYPE"].Visible = false;
                grConIDDetails.Columns["NVALLAN"].Visible = false;
                grConIDDetails.Columns["NTRANSACTION"].Visible = false;
                grConIDDetails.Columns["CDESCRIPTION"].Visible = false;
                grConIDDetails.Columns["NDEPOSIT"].Visible = false;
                grConIDDetails.Columns["NWITHDRAW"].Visible = false;
                grConIDDetails.Columns["NBALANCE"].Visible = false;

                //Visible
                grConIDDetails.Columns["CPERSONALDPID"].Visible = true;
                grConIDDetails.Columns["CPERSONALDPCODE"].Visible = true;
                grConIDDetails.Columns["NDRQUANTITY"].Visible = true;
                grConIDDetails.Columns["NCRQUANTITY"].Visible = true;
                grConIDDetails.Columns["NBALANCEQTY"].Visible = true;

                // The scrip name column is relabelled for this mode, and fixed widths are applied
                // to every visible column.
                grConIDDetails.Columns["CSCRIPNAME"].Header = "Company Name";
                
                grConIDDetails.Columns["CISINCODE"].Width = 120;
                grConIDDetails.Columns["CSCRIPNAME"].Width = 200;
                grConIDDetails.Columns["DTRANSACTIONDATE"].Width = 90;
                grConIDDetails.Columns["CCLIENTCODE"].Width = 90;
                grConIDDetails.Columns["CCLIENTNAME"].Width = 250;
                grConIDDetails.Columns["CPERSONALDPID"].Width = 100;
                grConIDDetails.Columns["CPERSONALDPCODE"].Width = 100;
                grConIDDetails.Columns["NDRQUANTITY"].Width = 100;
                grConIDDetails.Columns["NCRQUANTITY"].Width = 100;
                grConIDDetails.Columns["NBALANCEQTY"].Width = 100;

                grBalanceVal.Visible = false;
                grBalanceVal.ShowInColumnChooser = false;

                // Removing these from the column chooser stops the user from showing fields this
                // mode does not use.
                grClBalance.ShowInColumnChooser = false;
                grClBooktype.ShowInColumnChooser = false;
                grClDeposit.ShowInColumnChooser = false;
                grClTransdesc.ShowInColumnChooser = false;
                grClDpCode.ShowInColumnChooser = false;
                grClDpId.ShowInColumnChooser = false;
                                
                // The chained assignment sets ShowInColumnChooser to false on all seven columns.
                grClExch.ShowInColumnChooser =
                grClscripcode.ShowInColumnChooser =
                grClVallan.ShowInColumnChooser =
                grClTransno.ShowInColumnChooser =
                grClWithdrwa.ShowInColumnChooser =
                grClBendpcode.ShowInColumnChooser =
                grClBendpid.ShowInColumnChooser = false;

                grVwIDDetails.ReportCode = "854";
            }
            else
            {
                // Runs for "BenDetails" and for any other string that is neither pool nor POA.
                // Only "BenDetails" gets the market date.
                if (TransStatement == "BenDetails")
                {
                    lyMarketDate.Visibility = System.Windows.Visibility.Visible;
                    // Formatting today as dd/MM/yyyy and parsing it back under en-GB gives today's
                    // date at midnight, which is later sent as the market date.
                    tdMarketdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }
                lytdepo.Visibility = Visibility.Collapsed;

                // Positions 13 and 14 are rebound to the deposit and withdraw fields. These are
                // the same positions that pool mode binds to NGIVQTY and NRECQTY.
                grConIDDetails.Columns[13].Header = "Deposit";
                grConIDDetails.Columns[14].Header = "Withdraw";
                grConIDDetails.Columns[13].FieldName = "NDEPOSIT";
                grConIDDetails.Columns[14].FieldName = "NWITHDRAW";
                grConIDDetails.Columns["NBALANCEQTY"].Visible = grConIDDetails.Columns["NCRQUANTITY"].Visible = grConIDDetails.Columns["NDRQUANTITY"].Visible = false;

            }
            // Pageload must run before ActionFunctions only in the sense that both touch controls
            // already created by InitializeComponent. The filter reset it does then triggers the
            // beneficiary fetch.
            Pageload();
            ActionFunctions();
        }

        #endregion Constructors

        #region Zoom Events
        /// <summary>
        /// Closing the print window drops the dialog and re-enables the inputs that
        /// btnBasic_Printclick disabled.
        /// </summary>
        void dxZoom_Closed(object sender, EventArgs e)
        {
            usrBillPrintOption = null;
            dxZoom.Content = null;
            dxZoom.Close();
            Enabledisablecontrol(true);
        }

        /// <summary>
        /// Receives the chosen print options and routes the request by output type and mode.
        /// Preview goes to the report service, Printer, File and Dos go to the data service's text
        /// output, and anything else loads the grid.
        /// </summary>
        void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            try
            {
                // Both flags come from the combo text, so a caption present anywhere in it counts
                // as selected.
                int nInclNOtional = cboSelectionCriteria.Text.Contains("Include Notional Entries") ? 1 : 0;

                int nInclDirPayout = cboSelectionCriteria.Text.Contains("Include Direct Payout") ? 1 : 0;

                // The dialog raises this event with its options object as the sender.
                _PrintOptionsSC = (Model.PrintOptionsSC)sender;
                dxZoom.Content = null;
                dxZoom.Close();

                myFlipper.StartTimer();
                // OutputIndex maps as 0 Printer, 1 File, 2 Window Preview and 3 Dos Preview; any
                // other index gives an empty PrintOption, which reaches the final else branch
                // below.
                if (_PrintOptionsSC.OutputIndex == 0)// Printer 
                {
                    _PrintOptionsSC.PrintOption = "Printer";
                }
                else if (_PrintOptionsSC.OutputIndex == 1)// File
                {
                    _PrintOptionsSC.PrintOption = "File";
                }
                else if (_PrintOptionsSC.OutputIndex == 2)// Preview Report in Webpage 
                {
                    _PrintOptionsSC.PrintOption = "Window Preview";
                }
                else if (_PrintOptionsSC.OutputIndex == 3)// New Dos Format
                {
                    _PrintOptionsSC.PrintOption = "Dos Preview";
                }
                else
                {
                    _PrintOptionsSC.PrintOption = "";
                }
                if (_PrintOptionsSC.PrintOption != null)
                {
                    IsLoading = true;
                    // The dialog has closed, so the inputs disabled by Printclick are handed back
                    // before the request is sent.
                    Enabledisablecontrol(true);
                    // Rebuilds tcBeneficiaryfilter from the current NSelect flags so the request
                    // sees the latest selection.
                    if (TransStatement == "BenDetails" || TransStatement == "BenDetailsPOA")
                        GetScripandBenfilter();
                    // The display text is normalised to a four-digit year and then parsed strictly
                    // as dd/MM/yyyy under en-GB. A text that does not match throws and lands in
                    // the catch.
                    DateTime lcStartDate = DateTime.ParseExact((Helper.year4Dig(dtStartDate.DisplayText)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime lcEndDate = DateTime.ParseExact((Helper.year4Dig(dtEndDate.DisplayText)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    loData = ServiceFactory.CreateQuanevoDataClient();
                 

                    // Only pool mode fills param. For each "entire" check box, the flag is set to
                    // 1 and the matching filter string is cleared, so the server gets either a
                    // flag or a list.
                    if (TransStatement == "PoolDetails")
                    {
                        if (chkExch.IsChecked == true)
                            param.nEntireexchange = 1;
                        else
                            param.nEntireexchange = 0;
                        param.cExchangecode = leExch.Text;
                        param.cTransactiontype = cboTrantypeUpload.Text;
                        param.Startdate = lcStartDate;
                        param.Enddate = lcEndDate;
                        param.cScripfilter = leScrip.Text;
                        param.cClientfilter = ctxtAccountcode.Text;
                        param.cRegionfilter = leRegion.Text;
                        param.cZonefilter = leZone.Text;

                        param.cDepository = cmbDepo.Text;
                        // The file name and copy count come from the dialog; Convert.ToInt32
                        // throws if NoofCopies is not numeric.
                        param.FileName = _PrintOptionsSC.cFileName;
                        
                        param.NoofCopies = Convert.ToInt32(_PrintOptionsSC.NoofCopies);
                        param.OutputType = _PrintOptionsSC.PrintOption;
                        if (chkEntireScrip.IsChecked == true)
                            param.cScripfilter = string.Empty;
                        if (chkEntireClient.IsChecked == true)
                            param.cClientfilter = string.Empty;
                        if (chkBranchSelection.IsChecked == true)
                        {
                            param.nEntirebranch = 1;
                        }
                        else
                            param.nEntirebranch = 0;
                        param.cBranchfilter = leBranch.Text;
                        param.nIncludedirectpayout = (short)nInclDirPayout;
                        if (chkEntireRegion.IsChecked == true)
                        {
                            param.nEntireregion = 1;
                            param.cRegionfilter = string.Empty;
                        }
                        else
                            param.nEntireregion = 0;

                        if (chkEntireZone.IsChecked == true)
                        {
                            param.nEntirezone = 1;
                            param.cZonefilter = string.Empty;
                        }
                        else
                            param.nEntirezone = 0;
                   }
                    ////////****** Print Parameters Called *******////////////

                    if (_PrintOptionsSC.PrintOption.Equals("Window Preview"))
                    {
                        loWebSrv = ServiceFactory.CreateMyReportsClient();
                        if (TransStatement == "BenDetails" || TransStatement == "BenDetailsPOA")
                        {
                            loWebSrv.getBenTransactionstmtCompleted += new EventHandler<RP.getBenTransactionstmtCompletedEventArgs>(loWebSrv_getBenTransactionstmtCompleted);

                            // Arguments are positional and must keep this order. Each "entire" box
                            // sends 1 and an empty list, and POA mode is sent as "BenDetailsPOAp",
                            // the same value the completion uses for pcCalledFrom.
                            loWebSrv.getBenTransactionstmtAsync(chkExch.IsChecked == true ? 1 : 0, leExch.Text, lcStartDate, lcEndDate, tcBeneficiaryfilter, nInclDirPayout,
                                                                (cboTrantypeUpload.Text), chkEntireScrip.IsChecked == true ? "" : leScrip.Text,
                                                                chkEntireClient.IsChecked == true ? "" : ctxtAccountcode.Text,
                                                                chkBranchSelection.IsChecked == true ? 1 : 0, leBranch.Text,
                                                                chkEntireRegion.IsChecked == true ? 1 : 0, leRegion.Text, chkEntireZone.IsChecked == true ? 1 : 0, leZone.Text,
                                                                TransStatement == "BenDetailsPOA" ? "BenDetailsPOAp" : TransStatement, tdMarketdate.DateTime, nInclNOtional, null);
                        }
                        else if (TransStatement == "PoolDetails")
                        {
                            loWebSrv.getPoolDetailsRptCompleted += new EventHandler<RP.getPoolDetailsRptCompletedEventArgs>(loWebSrv_getPoolDetailsRptCompleted);
                            loWebSrv.getPoolDetailsRptAsync(param, null);
                        }

                    }
                    else if (_PrintOptionsSC.PrintOption.Equals("Printer") || _PrintOptionsSC.PrintOption.Equals("File") || _PrintOptionsSC.PrintOption.Equals("Dos Preview"))
                    {
                        if (TransStatement == "BenDetails" || TransStatement == "BenDetailsPOA")
                        {
                            loData = ServiceFactory.CreateQuanevoDataClient();
                           
                            lcBendpdet = string.Empty;

                            // Builds a short DP summary for the printout: "(All Selected)", the
                            // full text, or the first three ';' parts followed by ",...".
                            if (leDpdetails.Text.ToString().Equals("(All Selected)"))
                            {
                                lcBendpdet = "(All Selected)";                                
                            }
                            else
                            {
                                string[] lcstr = leDpdetails.Text.ToString().Split(';');

                                // Each entry ends in " ; ", so n entries split into n+1 parts.
                                // Example: "A - 1 ; B - 2 ; " gives 3 parts and is kept whole,
                                // while three entries give 4 parts and become "A - 1 , B - 2 , C -
                                // 3 ,...".
                                if (lcstr.Count() > 3)
                                {
                                    lcBendpdet = lcstr[0] + "," + lcstr[1] + "," + lcstr[2] + ",...";
                                }
                                else
                                {
                                    lcBendpdet = leDpdetails.Text.ToString().Trim();
                                }
                            }
                            loData.getBeneficiaryDetDosprintCompleted += new EventHandler<QD.getBeneficiaryDetDosprintCompletedEventArgs>(loData_getBeneficiaryDetDosprintCompleted);
                            loData.getBeneficiaryDetDosprintAsync(chkExch.IsChecked == true ? 1 : 0, leExch.Text, lcStartDate, lcEndDate, tcBeneficiaryfilter,_PrintOptionsSC.cFileName,
                                                               _PrintOptionsSC.NoofCopies,_PrintOptionsSC.PrintOption,
                                                               lcBendpdet, nInclDirPayout,
                                                               cboTrantypeUpload.Text, chkEntireScrip.IsChecked == true ? "" : leScrip.Text,
                                                               chkEntireClient.IsChecked == true ? "" : ctxtAccountcode.Text,
                                                               chkBranchSelection.IsChecked == true ? 1 : 0, leBranch.Text,
                                                               chkEntireRegion.IsChecked == true ? 1 : 0, leRegion.Text,
                                                               chkEntireZone.IsChecked == true ? 1 : 0, leZone.Text,
                                                               TransStatement, tdMarketdate.DateTime, nInclNOtional, null);
                        }
                        else if (TransStatement == "PoolDetails")
                        {
                            // Pool text output sends the prepared param;
                            // loData_DOSPoolDetailsCompleted prints from the returned zip stream.
                            loData.DOSPoolDetailsCompleted += new EventHandler<QD.DOSPoolDetailsCompletedEventArgs>(loData_DOSPoolDetailsCompleted);
                            loData.DOSPoolDetailsAsync(param, null);
                        }

                    }
                    else
                    {
                        loData = ServiceFactory.CreateQuanevoDataClient();
                        loData.getBeneficiarydetailsCompleted += new EventHandler<QD.getBeneficiarydetailsCompletedEventArgs>(loData_getBeneficiarydetailsCompleted);
                        loData.getBeneficiarydetailsAsync(chkExch.IsChecked == true ? 1 : 0, leExch.Text, lcStartDate, lcEndDate, tcBeneficiaryfilter, nInclDirPayout,
                                                                cboTrantypeUpload.Text, chkEntireScrip.IsChecked == true ? "" : leScrip.Text,
                                                                chkEntireClient.IsChecked == true ? "" : ctxtAccountcode.Text,
                                                                chkBranchSelection.IsChecked == true ? 1 : 0, leBranch.Text,
                                                                chkEntireRegion.IsChecked == true ? 1 : 0, leRegion.Text,
                                                                chkEntireZone.IsChecked == true ? 1 : 0, leZone.Text,
                                                                TransStatement, tdMarketdate.DateTime, nInclNOtional, null);
                    }
                }
                else
                {
                    MessageHelper.Show(("Output Type not Selected"));
                    myFlipper.StopTimer();
                }
            }
            catch (Exception ex)
            {
                // Failures are only logged here, so the timer started above keeps running.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removes the PDF export and email choices from the output combo. The focus call is queued
        /// on the dispatcher so it runs after the dialog has loaded.
        /// </summary>
        void usrBillPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            usrBillPrintOption.ccboOutput.ItemsSource = ((usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString())).ToList();
            MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => { usrBillPrintOption.ccboOutput.Focus(); }));
        }

        /// <summary>
        /// Opens a new modal client search window each time, wiring its radio-button, close and
        /// done events before generating its columns.
        /// </summary>
        private void SearchInfo_Click(object sender, RoutedEventArgs e)
        {
            ClientSearchwindow = new LDSearchWindow();
            ClientSearchwindow.Title = "Client Search window";
            ClientSearchwindow.molSelectedItems.Clear();
            ClientSearchwindow.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            ClientSearchwindow.Closed += new EventHandler(UdsSearch_Closed);
            ClientSearchwindow.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UDSGridColumnGenerator();
            ClientSearchwindow.ShowDialog();
        }

        /// <summary>
        /// Each letter radio button in the search window asks the data service for the client list.
        /// "Refresh" and "Confirm" are ignored here.
        /// </summary>
        private void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                loData = ServiceFactory.CreateQuanevoDataClient();
                lcFilter = string.Empty;
          
                lcFilter = ((ContentControl)sender).Content.ToString();
              
                tcMainstring = String.Empty;

                // Builds a condition on the first letter of the client account name. "All" adds
                // none, and "0-9" matches any first character whose code is below 65 or above 90,
                // the ASCII range of 'A' to 'Z'.
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {

                    if (lcFilter == "All")
                        tcMainstring = "";
                   else if (lcFilter == "0-9")
                       tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = tcMainstring + " And fibsacct like '" + lcFilter + "%' ";
            

                    IsLoading = true;
                   
                    // tcOption must be "CLIENT" before the call so the shared getScrip completion
                    // fills the search grid rather than the scrip lookup.
                    tcOption = "CLIENT";
                    loData.getScripCompleted += new EventHandler<QD.getScripCompletedEventArgs>(loData_getScripCompleted);
                    // The branch argument is empty when every branch is included; otherwise it is
                    // the lookup text.
                    loData.getScripAsync(tcOption, chkBranchSelection.IsChecked == true ? "" : leBranch.Text, default(DateTime), null);
                    // The loading panel is switched off again in loData_getScripCompleted.
                    ClientSearchwindow.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }




        /// <summary>
        /// Detaches the window's handlers and clears its items when the search window closes.
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            ClientSearchwindow.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            ClientSearchwindow.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            ClientSearchwindow.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            ClientSearchwindow.ItemsSource = string.Empty;
        }

 

        /// <summary>
        /// Sorting on the NSelect column header acts as a select-all toggle for the beneficiary
        /// lookup. Each click flips every item to SortingFlag and then inverts the flag.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, SLRoutedEventArgs e)
        {
            GridControl grid = (GridControl)sender;
            // Reads the first sort entry, so this expects the grid to have at least one sort
            // column when sorting starts.
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
             {

                    List<GetBenMaster> source = (List<GetBenMaster>)leDpdetails.ItemsSource;

                    // Beneficiaries are toggled only when the master list exists and the lookup
                    // currently shows items.
                    if (_Benid != null && source.Count > 0)
                    {
                        _Benid.ForEach(x => x.NSelect = SortingFlag);
                        leDpdetails.ItemsSource = _Benid;
                        if (SortingFlag)
                        {
                            leDpdetails.Text = "(All Selected)";
                        }
                        else
                        {
                            leDpdetails.Text = string.Empty;
                        }
                        SortingFlag = !SortingFlag;
                    }
             }
        }
        #endregion Zoom Events

        #region leZone,leBranch,SetInfo Events
        /// <summary>
        /// Collects the ticked scrip codes into a comma list. With none ticked, the box shows "(Not
        /// Selected)" and "entire" is checked, which resets and disables the lookup.
        /// </summary>
        private void leScrip_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leScrip.ItemsSource == null)
                    return;

                var source = leScrip.ItemsSource as List<BenTranscriplist>;

                Selectedscrip = string.Join(",", source.Where(x => x.NSelect).Select(y => y.CSCRIPCODE));

                if (string.IsNullOrWhiteSpace(Selectedscrip))
                {
                    leScrip.Text = "(Not Selected)";
                    chkEntireScrip.IsChecked = true;
                }
                else
                {
                    // Shows "(All Selected)" when the selected count equals the fetched scrip
                    // count; otherwise it shows the code list, for example "S1,S2".
                    if (leScrip.SelectedItems.Count.Equals(_Scrip.Count))
                        leScrip.Text = "(All Selected)";
                    else
                        leScrip.Text = Selectedscrip;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Narrows the region and branch lookups to the ticked zones first, then writes the zone
        /// codes as a comma list. With none ticked, it falls back to every zone.
        /// </summary>
        private void leZone_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leZone.ItemsSource == null)
                    return;
                checkForZoneFilter();

                SelectedZone = string.Empty;

                var source = leZone.ItemsSource as List<GetZonalMaster>;
                if (source != null)
                {
                    SelectedZone = string.Join(",", source.Where(x => x.NSelect).Select(y => y.CZOCODE));
                }
                if (string.IsNullOrEmpty(SelectedZone))
                {
                    chkEntireZone.IsChecked = true;
                }
                else
                    leZone.Text = SelectedZone;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }
        private void leBranch_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ((MyLookUp)sender).ShowPopup();
        }
        private void leExch_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ((ComboBoxEdit)sender).ShowPopup();
        }

        /// <summary>
        /// Writes the ticked region codes as a comma list and narrows the branch lookup to them.
        /// With none ticked, it falls back to every region.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {

                if (leRegion.ItemsSource == null)
                    return;

                selectedRegion = string.Empty;

                var source = leRegion.ItemsSource as List<GetRegionMaster>;
                if (source != null)
                {
                    selectedRegion = string.Join(",", source.Where(x => x.NSelect).Select(y => y.CROCODE));

                    leRegion.Text = selectedRegion;
                }

                // Runs after the text is set so the branch list matches the regions just chosen.
                checkForRegionFilter();

                if (string.IsNullOrEmpty(selectedRegion))
                    chkEntireRegion.IsChecked = true;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Writes the ticked branch codes as a comma list. With none ticked, it checks the "entire
        /// branch" box.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (leBranch.ItemsSource == null)
                    return;

                var source = leBranch.ItemsSource as List<GetBranchMaster>;

                selectedBranch = string.Join(",", source.Where(x => x.NSelect).Select(y => y.BRANCHCODE));

              

                leBranch.Text = selectedBranch;

                checkforBranchfilter();

                if (string.IsNullOrEmpty(selectedBranch))
                    chkBranchSelection.IsChecked = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Summarises the ticked beneficiaries. The text is "(All Selected)" when every one is
        /// ticked, "(Not Selected)" when none are, which Refresh refuses, or a run of "code - id ;
        /// " pairs.
        /// </summary>
        private void leDpdetails_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                var source = _Benid.Where(p => p.NSelect.Equals(true)).ToList();

                if (source != null && source.Count > 0)
                {
                    if (source.Count.Equals(_Benid.Count))
                    {
                        leDpdetails.Text = "(All Selected)";
                    }
                    else
                    {
                        SelectedBen = string.Empty;
                        foreach (var item in source)
                        {
                            // Example: two of three ticked gives "X - 1 ; Y - 2 ; ", the form the
                            // print path later splits on ';'.
                            SelectedBen += (item.CBENDPCODE + " - " + item.CBENDPID + " ; ");
                        }

                        leDpdetails.Text = SelectedBen;
                    }
                }
                else
                {
                    leDpdetails.Text = "(Not Selected)";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion leZone,leBranch,SetInfo Event

        #region EditValueChanged Events

        /// <summary>
        /// Checking an "entire" box drops any picked items and disables its lookup. Clearing it
        /// re-enables the lookup, shows "(Not Selected)" and fetches the master data that the
        /// lookup needs.
        /// </summary>
        private void chkEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                CheckEdit chkEdit = sender as CheckEdit;
                if (Convert.ToBoolean(e.NewValue))
                {
                    switch (chkEdit.Name)
                    {
                        case "chkEntireZone":

                            // The lookup gets fresh copies from _Zone with NSelect false, so
                            // earlier ticks are dropped. checkForZoneFilter then restores the full
                            // region and branch lists.
                            if (_Zone.Count > 0)
                            {
                                var source = leZone.ItemsSource as List<GetZonalMaster>;

                                source = _Zone.Select(zone => new GetZonalMaster()
                                {
                                    CZOCODE = zone.CZOCODE,
                                    CZONAME = zone.CZONAME,
                                    NSelect = false
                                }).ToList();
                                leZone.Text = string.Empty;
                                leZone.IsEnabled = false;
                                leZone.ItemsSource = source;

                                checkForZoneFilter();
                            }
                            break;
                        case "chkEntireRegion":
                            if (_Region.Count > 0)
                            {
                                var source = leRegion.ItemsSource as List<GetRegionMaster>;

                                // Region copies keep their zone code so checkForZoneFilter can
                                // still join them.
                                source = _Region.Select(region => new GetRegionMaster()
                                {
                                    CROCODE = region.CROCODE,
                                    CRONAME = region.CRONAME,
                                    CZOCODE = region.CZOCODE,
                                    CZONAME = region.CZONAME,
                                    NSelect = false
                                }).ToList();
                                leRegion.Text = string.Empty;
                                leRegion.IsEnabled = false;
                                leRegion.ItemsSource = source;

                                checkForRegionFilter();
                            }

                            break;
                        case "chkBranchSelection":
                            if (_Branch.Count > 0)
                            {
                                var source = leBranch.ItemsSource as List<GetBranchMaster>;
                                leBranch.Text = string.Empty;
                                // Branch copies keep region and zone codes, which the region and
                                // zone filters join on.
                                source = _Branch.Select(branch => new GetBranchMaster()
                                {
                                    NSelect = false,
                                    BRANCHCODE = branch.BRANCHCODE,
                                    BRANCHNAME = branch.BRANCHNAME,
                                    CROCODE = branch.CROCODE,
                                    CRONAME = branch.CRONAME,
                                    CZOCODE = branch.CZOCODE,
                                    CZONAME = branch.CZONAME
                                }).ToList();

                                leBranch.ItemsSource = source;
                                leBranch.IsEnabled = false;

                                checkforBranchfilter();
                            }
                            break;
                        case "chkEntireScrip":
                            if (_Scrip.Count > 0)
                            {
                                var source = leScrip.ItemsSource as List<BenTranscriplist>;
                                leScrip.Text = string.Empty;
                                // Unlike the other cases, the copies come from the lookup's
                                // current items rather than from _Scrip.
                                source = source.Select(Scrip => new BenTranscriplist()
                                {
                                    NSelect = false,
                                    CSCRIPCODE = Scrip.CSCRIPCODE,
                                    CSCRIPNAME = Scrip.CSCRIPNAME
                                }).ToList();

                                leScrip.ItemsSource = source;
                                leScrip.IsEnabled = false;
                            }
                            break;
                        // Checking the exchange box only disables the picker; the text stays as it
                        // was.
                        case "chkExch":
                            if (_Exchange.Count > 0)
                            {
                                leExch.IsEnabled = false;
                            }
                            break;
                    }
                }
                else
                {
                    // A new client is created for the fetches this branch may start.
                    selectionCriteria = string.Empty;
                    loData = ServiceFactory.CreateQuanevoDataClient();
                    if (chkEdit == chkBranchSelection)
                    {
                        leBranch.Text = "(Not Selected)";
                        leBranch.IsEnabled = true;
                    }
                    else if (chkEdit == chkEntireRegion)
                    {
                        leRegion.Text = "(Not Selected)";
                        leRegion.IsEnabled = true;
                    }
                    else if (chkEdit == chkEntireZone)
                    {
                        leZone.Text = "(Not Selected)";
                        leZone.IsEnabled = true;
                    }
                   else if (chkEdit == chkExch)
                    {
                        selectionCriteria = "Exchange";
                        leExch.Text = "(Not Selected)";
                        leExch.IsEnabled = true;
                    }
                    else if (chkEdit == chkEntireScrip)
                    {
                        leScrip.Text = "(Not Selected)";
                        leScrip.IsEnabled = true;
                    }
                    else if (chkEdit == chkEntireClient)
                    {
                        ctxtAccountcode.IsEnabled = true;                      
                    }

                    if (chkEdit == chkBranchSelection)
                    {
                        if (string.IsNullOrEmpty(selectionCriteria))
                        {
                            IsLoading = true;
                            loData.getMasterDetCompleted += new EventHandler<QE.getMasterDetCompletedEventArgs>(loData_getMasterDetCompleted);
                            loData.getMasterDetAsync(selectionCriteria, "Branch");
                        }
                    }
                    // The second argument comes back as e.UserState, which
                    // loData_getMasterDetCompleted uses to decide which container index to read.
                    if (chkEdit == chkEntireRegion)
                    {
                        IsLoading = true;
                        loData.getMasterDetCompleted += new EventHandler<QE.getMasterDetCompletedEventArgs>(loData_getMasterDetCompleted);
                        loData.getMasterDetAsync(selectionCriteria, "Region");
                    }
                    if (chkEdit == chkEntireZone)
                    {
                        IsLoading = true;
                        loData.getMasterDetCompleted += new EventHandler<QE.getMasterDetCompletedEventArgs>(loData_getMasterDetCompleted);
                        loData.getMasterDetAsync(selectionCriteria, "Zone");
                    }
                    if (chkEdit == chkBranchSelection)
                    {
                        if (string.IsNullOrEmpty(selectionCriteria))
                        {
                            IsLoading = true;
                            loData.getMasterDetCompleted += new EventHandler<QE.getMasterDetCompletedEventArgs>(loData_getMasterDetCompleted);
                            loData.getMasterDetAsync(selectionCriteria, "Branch");
                        }
                    }
                    else
                    {
                        if (chkEdit == chkExch)
                        {
                            // The exchange list is fetched only once; after that, clearing the box
                            // reuses the cached list.
                            if (_Exchange == null || _Exchange.Count == 0)
                            {
                                IsLoading = true;
                                loData.getExchCompleted += new EventHandler<QueryDataProxy.getExchCompletedEventArgs>(loData_getExchCompleted);
                                loData.getExchAsync(null);
                            }
                           
                        }
                       else if (chkEdit == chkEntireScrip)
                        {
                            // The scrip list is also cached. tcOption is set to "SCRIP" so the
                            // shared completion fills the scrip lookup.
                            if (_Scrip == null || _Scrip.Count == 0)
                            {
                                IsLoading = true;
                                tcOption = "SCRIP";
                                loData.getScripCompleted += new EventHandler<QE.getScripCompletedEventArgs>(loData_getScripCompleted);
                                loData.getScripAsync(tcOption, "", default(DateTime), null);
                            }

                        }
                        else 
                        {
                            leExch.SelectedItem = _Exchange.FirstOrDefault();
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion EditValueChanged Events


        #region UDS
        /// <summary>
        /// Space opens the combo popup unless the combo is read-only.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.Space))
            {
                if (!((ComboBoxEdit)sender).IsReadOnly)
                    ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// Copies the exchange text into the bound default row. This throws if _Mainlist has no
        /// element yet.
        /// </summary>
        private void ccboExchange_LostFocus(object sender, RoutedEventArgs e)
        {
            _Mainlist[0].CEXCHCODE = leExch.Text;
        }

        /// <summary>
        /// Defines the client search grid through six pipe-delimited strings whose i-th entries
        /// describe the same column. All six hold 12 entries and must stay aligned when a column is
        /// added or removed.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
         
            try
            {
                lcFieldHeader = String.Empty;
                lcFieldName = String.Empty;
                lnColumnWidth = String.Empty;
                lcDataType = String.Empty;
                lcColumnVisible = String.Empty;
                lcColumnSummary = String.Empty;

                _SearchGrid = new SearchBox();
                ClientSearchwindow.Columns.Clear();
                ClientSearchwindow.GridControl.FilterString = string.Empty;
                ClientSearchwindow.Title = "Client Uds Window";
                _SearchGrid.GridView.ShowGroupPanel = false;

                lcFieldHeader = "Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
                lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
                lnColumnWidth = "70|150|200|100|100|100|100|100|100|100|100|100";
                // Type "K" is given only to the Select column and "C" to the rest.
                lcDataType = "K|C|C|C|C|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";



                grdClUDSColumnGenrte.Generate(lcFieldHeader, lcFieldName,
                                                   lcColumnVisible, lnColumnWidth,
                                                   lcDataType, lcColumnSummary, ClientSearchwindow.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Hides the search window and writes the ticked clients' own codes, trimmed and
        /// comma-joined, into the account box. For example, "C1 " and "C2" give "C1,C2".
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {

            try
            {
                ClientSearchwindow.Hide();
                completedWork = false;
                ClientSearchwindow.DataContext = null;
                ClientSearchwindow.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                passselectedClients = string.Empty;

                ctxtAccountcode.Text = string.Join(",", _Client.Where(x => x.NSelect).Select(y => y.OOWNCODE.Trim()));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Creates every list before checking the "entire" boxes, so any EditValueChanged handler
        /// fired by these assignments finds empty, non-null lists. It then disables the lookups and
        /// starts the beneficiary fetch.
        /// </summary>
        private void Pageload()
        {
            _Mainlist = new List<BeneficiaryDetailsSC>();
            _MainCllist = new List<BeneficiaryDetailsSC>();
            _Benid = new List<GetBenMaster>();
            _Region = new List<GetRegionMaster>();
            _Branch = new List<GetBranchMaster>();
            _Zone = new List<GetZonalMaster>();
            _Exchange = new List<ExchwithFirm>();
            _Scrip = new List<BenTranscriplist>();
            _Client = new List<getClientlisttable>();

            chkBranchSelection.IsChecked = true;
            chkExch.IsChecked = true;
            chkEntireRegion.IsChecked = true;
            chkEntireZone.IsChecked = true;
            chkEntireScrip.IsChecked = true;
            chkEntireClient.IsChecked = true;


            leBranch.IsEnabled = false;
            leExch.IsEnabled = false;
            leZone.IsEnabled = false;
            leRegion.IsEnabled = false;
            leScrip.IsEnabled = false;
            ctxtAccountcode.IsEnabled = false;
         

            FillDetails();
        }

        /// <summary>
        /// Connects the toolbar's Excel, Refresh, Print and Info actions to this screen; each
        /// delegate runs its handler and returns true.
        /// </summary>
        private void ActionFunctions()
        {
            _CurrCRUDControl = btnBasic;
            btnBasic.ExcelFunc = new Func<bool>(() => { btnBasic_Excelclick(); return true; });
            btnBasic.RefreshFunc = new Func<bool>(() => { btnBasic_Refreshclick(); return true; });
            btnBasic.PrintFunc = new Func<bool>(() => { btnBasic_Printclick(); return true; });
            btnBasic.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Three depository choices with values "1" to "3". Pool requests send cmbDepo.Text, the
        /// display text, not the value.
        /// </summary>
        private void FillDepoCombo()
        {
            fillcombo = new ComboBoxSource();

            fillcombo.Add(new ComboBoxData() { DisplayMember = "NSDL", CValueMember = "1" });
            fillcombo.Add(new ComboBoxData() { DisplayMember = "CDSL", CValueMember = "2" });
            fillcombo.Add(new ComboBoxData() { DisplayMember = "Both", CValueMember = "3" });

            cmbDepo.DisplayMember = "DisplayMember";
            cmbDepo.ValueMember = "CValueMember";
            cmbDepo.ItemsSource = fillcombo;
            cmbDepo.SelectedIndex = 0;
        }

        /// <summary>
        /// The chained assignment gives all four inputs the same enabled state. Other filter
        /// controls are not touched.
        /// </summary>
        private void Enabledisablecontrol(bool lbEnable)
        {
            leDpdetails.IsEnabled = dtStartDate.IsEnabled = dtEndDate.IsEnabled =cboTrantypeUpload.IsEnabled = lbEnable;
            
        }

        /// <summary>
        /// Requests the beneficiary list with an empty argument. loData_GetBenidCompleted ticks
        /// every entry and binds the default row.
        /// </summary>
        public void FillDetails()
        {
            try
            {

                IsLoading = true;
                loData = ServiceFactory.CreateQuanevoDataClient();
                loData.GetBenidCompleted += new EventHandler<QueryDataProxy.GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
                loData.GetBenidAsync("", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Rejects a start date later than now or later than the end date, clearing the start date
        /// in either case. Example: start 10/05 with end 01/05 passes the first check and fails the
        /// second.
        /// </summary>
        private Boolean Validations()
        {
            int comparevalue = DateTime.Compare(dtStartDate.DateTime, DateTime.Now);
            if (comparevalue > 0)
            {
                MessageHelper.Show("Start date cannot be greater than Current Date", "Date Validation", dtStartDate);
                dtStartDate.Clear();
                return false;
            }
            comparevalue = DateTime.Compare(dtStartDate.DateTime, dtEndDate.DateTime);
            if (comparevalue > 0)
            {
                MessageHelper.Show("Start date cannot be greater than End Date", "Date Validation", dtStartDate);
                dtStartDate.Clear();
                return false;
            }

            return true;
        }

        /// <summary>
        /// Builds an " and ( ... ) " SQL fragment listing each ticked code and id pair, joined by
        /// "or". When none or all are ticked, the filter stays empty and nothing is restricted.
        /// </summary>
        private void GetScripandBenfilter()
        {

            tcBeneficiaryfilter = string.Empty;

            var source = _Benid.Where(p => p.NSelect.Equals(true)).ToList();

            if (source.Count > 0)
            {

                if (source.Count.Equals(_Benid.Count))
                    tcBeneficiaryfilter = string.Empty;
                else
                {
                    tcBeneficiaryfilter = " and ( ";
                    for (int i = 0; i <= source.Count - 1; i++)
                    {
                        // Single quotes are doubled before the values go between the quoted
                        // literals; null code or id becomes an empty string.
                        string lcBendpcode = (source[i].CBENDPCODE ?? string.Empty).Replace("'", "''");
                        string lcBendpid = (source[i].CBENDPID ?? string.Empty).Replace("'", "''");

                        if (TransStatement == "BenDetailsPOA")
                        {
                            // The last pair gets no "or". Example with two pairs: " and (  (
                            // ...='A'  and ...='1' ) or ( ...='B'  and ...='2' )  ) ".
                            OrCond = i != source.Count - 1 ? "or" : string.Empty;

                            tcBeneficiaryfilter = tcBeneficiaryfilter + " ( tblPersonalstockmove.cBendpcode ='" + lcBendpcode + "' ";
                            tcBeneficiaryfilter += " and  tblPersonalstockmove.cBendpid ='" + lcBendpid + "' ) " + OrCond;

                        }
                        else
                        {
                            OrCond = i != source.Count - 1 ? "or" : string.Empty;
                            tcBeneficiaryfilter = tcBeneficiaryfilter + " ( Demat.Dpcode='" + lcBendpcode + "' ";
                            tcBeneficiaryfilter += " and Demat.Dpid='" + lcBendpid + "' ) " + OrCond;
                        }
                    }
                    tcBeneficiaryfilter += " ) ";
                }

            }
        }
        #endregion Methods



        #region Event Click

        /// <summary>
        /// Loads the grid. It validates the dates, refuses an empty beneficiary selection, clears
        /// the grid, then calls the beneficiary details or pool details service by mode.
        /// </summary>
        private void btnBasic_Refreshclick()
        {
            try
            {
                int nInclNOtional = cboSelectionCriteria.Text.Contains("Include Notional Entries") ? 1 : 0;

                int nInclDirPayout = cboSelectionCriteria.Text.Contains("Include Direct Payout") ? 1 : 0;
                
                // Both option flags are read before validation, so they reflect the combo at the
                // moment of the click.
                if (Validations())
                {
                    
                    if (leDpdetails.Text == "(Not Selected)")
                    {
                        MessageHelper.Show("Select atleast one Beneficiary ID", "Beneficiary ID problem", leDpdetails);
                    }
                    else
                    {
                    
                        myFlipper.StartTimer();
                        IsLoading = true;
                        // The inputs stay disabled until the completion handler or the catch
                        // re-enables them.
                        Enabledisablecontrol(false);
                        if (TransStatement == "BenDetails" || TransStatement == "BenDetailsPOA")
                            GetScripandBenfilter();
                        // The grid is bound to an empty list so old rows disappear while the
                        // request runs.
                        _MainCllist = new List<BeneficiaryDetailsSC>();
                        grConIDDetails.ItemsSource = _MainCllist;
                        loData = ServiceFactory.CreateQuanevoDataClient();

                        DateTime lcStartDate = DateTime.ParseExact((Helper.year4Dig(dtStartDate.DisplayText)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        DateTime lcEndDate = DateTime.ParseExact((Helper.year4Dig(dtEndDate.DisplayText)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                      

                      
                        if (TransStatement == "BenDetails" || TransStatement == "BenDetailsPOA")
                        {
                            loData.getBeneficiarydetailsCompleted += new EventHandler<QD.getBeneficiarydetailsCompletedEventArgs>(loData_getBeneficiarydetailsCompleted);
                            loData.getBeneficiarydetailsAsync(chkExch.IsChecked == true ? 1 : 0, leExch.Text, lcStartDate, lcEndDate, tcBeneficiaryfilter, nInclDirPayout,
                                                                    (cboTrantypeUpload.Text), chkEntireScrip.IsChecked == true ? "" : leScrip.Text,
                                                                    chkEntireClient.IsChecked == true ? "" : ctxtAccountcode.Text,
                                                                    chkBranchSelection.IsChecked == true ? 1 : 0, leBranch.Text,
                                                                    chkEntireRegion.IsChecked == true ? 1 : 0, leRegion.Text, chkEntireZone.IsChecked == true ? 1 : 0, leZone.Text,
                                                                    TransStatement, tdMarketdate.DateTime, nInclNOtional, null);
                        }
                        else if (TransStatement == "PoolDetails")
                        {
                            if (chkExch.IsChecked == true)
                                param.nEntireexchange = 1;
                            else
                                param.nEntireexchange = 0;
                            param.cExchangecode = leExch.Text;
                            param.cTransactiontype = cboTrantypeUpload.Text;
                            param.Startdate = lcStartDate;
                            param.Enddate = lcEndDate;
                            param.cScripfilter = leScrip.Text;
                            param.cClientfilter = ctxtAccountcode.Text;
                            param.cRegionfilter = leRegion.Text;
                            param.cZonefilter = leZone.Text;

                            param.cDepository = cmbDepo.Text;
                            if (chkEntireScrip.IsChecked == true)
                                param.cScripfilter = string.Empty;
                            if (chkEntireClient.IsChecked == true)
                                param.cClientfilter = string.Empty;
                            if (chkBranchSelection.IsChecked == true)
                            {
                                param.nEntirebranch = 1;

                            }
                            else
                                param.nEntirebranch = 0;
                            param.cBranchfilter = leBranch.Text;

                            param.nIncludedirectpayout = (short)nInclDirPayout;
                            if (chkEntireRegion.IsChecked == true)
                            {
                                param.nEntireregion = 1;
                                param.cRegionfilter = string.Empty;
                            }
                            else
                                param.nEntireregion = 0;

                            if (chkEntireZone.IsChecked == true)
                            {
                                param.nEntirezone = 1;
                                param.cZonefilter = string.Empty;
                            }
                            else
                                param.nEntirezone = 0;

                            loData.getPoolDetailsCompleted += new EventHandler<QD.getPoolDetailsCompletedEventArgs>(loData_getPoolDetailsCompleted);
                            loData.getPoolDetailsAsync(param, null);
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

                IsLoading = false;
                Enabledisablecontrol(true);
                myFlipper.StopTimer();
            }

        }

        /// <summary>
        /// Exports the current grid to Excel with a mode-specific file name and a header whose '|'
        /// separates the title line from the date and filter line. An option-history entry is also
        /// recorded.
        /// </summary>
        private void btnBasic_Excelclick()
        {
            try
            {
                if (grConIDDetails.ItemsSource != null)
                {
                    IsLoading = true;
                    Enabledisablecontrol(false);
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

                    // Each mode logs its own description and number. A mode string outside these
                    // three logs nothing.
                    if (TransStatement == "BenDetails")
                    {
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Dp / Pool Details - Transaction Statement - Benificiary Details - Excel Click", 865, null);
                    }
                    if (TransStatement == "PoolDetails")
                    {
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Dp / Pool Details - Transaction Statement - Pool Details - Excel Click", 863, null);
                    }
                    if (TransStatement == "BenDetailsPOA")
                    {
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Dp / Pool Details - Transaction Statement - Personal POA Details - Excel Click", 1962, null);
                    }
                    
                    if (TransStatement == "BenDetails" || TransStatement == "BenDetailsPOA")
                    {
                        sRepHdr = "Beneficiary Transaction Statement Details" + "|" + "Start Date: " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + "| DP Code: " + leDpdetails.Text + " Method: " + cboTrantypeUpload.Text;
                        lcColorField = string.Empty;
                        lcColor = string.Empty;



                        if (TransStatement == "BenDetails")
                            lcStr = ExportToExcel.ExportDataGrid(grConIDDetails, "BenTransStmt.xml", "BenTransStmt", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion);
                        else if (TransStatement == "BenDetailsPOA")
                            lcStr = ExportToExcel.ExportDataGrid(grConIDDetails, "PersonalPOADtl.xml", "PersonalPOADtl", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion);

                    }
                    else if (TransStatement == "PoolDetails")
                    {
                        sRepHdr = "Pool Transaction Statement Details" + "|" + "Start Date: " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + " Method: " + cboTrantypeUpload.Text;
                        lcStr = ExportToExcel.ExportDataGrid(grConIDDetails, "PoolTransStmt.xml", "PoolTransStmt", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);

                    }

                    // The export result is shown with its "99~" and "01~" prefixes removed. lcStr
                    // is a field, so an unmatched mode shows the previous export's text.
                    if (lcStr != string.Empty)
                    {
                        MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }

                    IsLoading = false;
                    Enabledisablecontrol(true);
                }
                else
                {
                    MessageHelper.Show("Data Not Found to Export", "Not Found");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                Enabledisablecontrol(true);
            }
        }

        /// <summary>
        /// After date validation, opens the print-option dialog in a zoom window. Most of the
        /// dialog's layout groups are collapsed, and the default file name is set by mode.
        /// </summary>
        private void btnBasic_Printclick()
        {
            if (Validations())
            {
                Enabledisablecontrol(false);
                usrBillPrintOption = new BillPrintOption(" ");
                usrBillPrintOption.Loaded += new RoutedEventHandler(usrBillPrintOption_Loaded);
                // The chained assignment collapses all seven groups, leaving only the parts of the
                // dialog this screen uses.
                usrBillPrintOption.lytGrpClient.Visibility =usrBillPrintOption.lytItemEntAcc.Visibility= usrBillPrintOption.lytitmBrokageA.Visibility = usrBillPrintOption.lytitmBrokageB.Visibility =
                usrBillPrintOption.lytGrpCompany.Visibility = usrBillPrintOption.lytGrpSubClient.Visibility =usrBillPrintOption.lytGrpReportOutput.Visibility= System.Windows.Visibility.Collapsed;

                if (TransStatement == "PoolDetails")
                    usrBillPrintOption.ctxtFilename.Text = "POOLTRANS";
                else if (TransStatement == "BenDetailsPOA")
                    usrBillPrintOption.ctxtFilename.Text = "POATRANS";
                else
                    usrBillPrintOption.ctxtFilename.Text = "BENTRANS";

                usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
                // The window title follows the same three-way mode choice used by GetTitle.
                dxZoom = new BaseDXWindow { HorizontalAlignment = System.Windows.HorizontalAlignment.Center, VerticalAlignment = System.Windows.VerticalAlignment.Center, _CurrActionControl = usrBillPrintOption.navPrintOk, ShowShortCuts = true, Top = 0, Left = 0, KeepPosition = false, AnimationType = WindowAnimationType.ZoomInOut, Title = TransStatement == "PoolDetails" ? "Pool A/c Transaction Statement" : (TransStatement == "BenDetailsPOA" ? "POA Details Transaction Statement" : "Beneficiary A/c Transaction Statement") };

                dxZoom.Content = usrBillPrintOption;
                dxZoom.Closed += new EventHandler(dxZoom_Closed);
                // The print OK button is set again after the initializer, keeping it as the
                // window's action control.
                dxZoom._CurrActionControl = usrBillPrintOption.navPrintOk;
                dxZoom.Show();
            }

        }
        #endregion Event Click

        /// <summary>
        /// Narrows the region and branch lookups to the ticked zones by joining on zone code,
        /// sorted by code, with fresh unselected copies. Example: with Z1 ticked, regions R1 in Z1
        /// and R2 in Z2 leave only R1.
        /// </summary>
        private void checkForZoneFilter()
        {
            try
            {
                var selectedZone = leZone.ItemsSource as List<GetZonalMaster>;

                var _SelectedZone = selectedZone.Where(x => x.NSelect).ToList();

                // With no zone ticked, the full cached lists are restored. Setting null first
                // makes the lookup rebind even when the same list instance is assigned.
                if (_SelectedZone.Count == 0)
                {
                    leBranch.ItemsSource = null;
                    leBranch.ItemsSource = _Branch;

                    leRegion.ItemsSource = null;
                    leRegion.ItemsSource = _Region;
                }
                else
                {
                    var _FilteredRegion = (_Region.Join(_SelectedZone,
                        region => region.CZOCODE,
                     zone => zone.CZOCODE,
                     (region, zone) => new { region, zone }).OrderBy(a=> a.region.CROCODE)).Select(a => new GetRegionMaster
                     {
                         CROCODE = a.region.CROCODE,
                         CRONAME = a.region.CRONAME,
                         CZOCODE = a.region.CZOCODE,
                         CZONAME = a.region.CZONAME,
                         NSelect = false
                     }).ToList();



                    var _FilterdBranch = (_Branch.Join(_SelectedZone,
                        branch => branch.CZOCODE,
                     zone => zone.CZOCODE,
                     (branch, zone) => new { branch, zone }).OrderBy(a => a.branch.BRANCHCODE)).Select(a => new GetBranchMaster
                     {
                         NSelect = false,
                         BRANCHCODE = a.branch.BRANCHCODE,
                         BRANCHNAME = a.branch.BRANCHNAME,
                         CROCODE = a.branch.CROCODE,
                         CRONAME = a.branch.CRONAME,
                         CZOCODE = a.branch.CZOCODE,
                         CZONAME = a.branch.CZONAME
                     }).ToList();

                    //Filter Client

                    var _FilterdClinet = (_Client.Join(_FilterdBranch,
                       client => client.BRCODE,
                    Branch => Branch.BRANCHCODE,
                    (client, Branch) => new { client, Branch }).OrderBy(a => a.client.FIBSACCT)).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        BRCODE = a.client.BRCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        SUBCODE = a.client.SUBCODE,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CTERMCODE = a.client.CTERMCODE,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE,
                        TOMailAddress = a.client.TOMailAddress
                    }).ToList();

                    leRegion.ItemsSource = null;
                    leRegion.ItemsSource = _FilteredRegion;

                    leBranch.ItemsSource = null;
                    leBranch.ItemsSource = _FilterdBranch;

                    // The lookups' text is cleared when their "entire" box is checked and shows
                    // "(Not Selected)" otherwise, since the earlier ticks were dropped.
                    leBranch.Text = chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
                    leRegion.Text = chkEntireRegion.IsChecked == true ? string.Empty : "(Not Selected)";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Narrows the branch lookup to the ticked regions by joining _Branch on region code, or
        /// restores the full list when none are ticked.
        /// </summary>
        private void checkForRegionFilter()
        {
            try
            {
                // The cast result is used directly, so a lookup without a region list throws and
                // the exception is logged.
                var _SelectedRegion = (leRegion.ItemsSource as List<GetRegionMaster>).Where(x => x.NSelect).ToList();

                if (_SelectedRegion.Count == 0)
                {
                    leBranch.ItemsSource = null;
                    leBranch.ItemsSource = _Branch;
                }
                else
                {
                    var _FilterdBranch = (_Branch.Join(_SelectedRegion,
                        branch => branch.CROCODE,
                     Region => Region.CROCODE,
                     (branch, Region) => new { branch, Region }).OrderBy(a => a.branch.BRANCHCODE)).Select(a => new GetBranchMaster
                     {
                         NSelect = false,
                         BRANCHCODE = a.branch.BRANCHCODE,
                         BRANCHNAME = a.branch.BRANCHNAME,
                         CROCODE = a.branch.CROCODE,
                         CRONAME = a.branch.CRONAME,
                         CZOCODE = a.branch.CZOCODE,
                         CZONAME = a.branch.CZONAME
                     }).ToList();

                    //Filter Client

                    var _FilterdClinet = (_Client.Join(_FilterdBranch,
                       client => client.BRCODE,
                    Branch => Branch.BRANCHCODE,
                    (client, Branch) => new { client, Branch }).OrderBy(a => a.client.FIBSACCT)).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        BRCODE = a.client.BRCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        SUBCODE = a.client.SUBCODE,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CTERMCODE = a.client.CTERMCODE,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE,
                        TOMailAddress = a.client.TOMailAddress
                    }).ToList();

                    leBranch.ItemsSource = null;
                    leBranch.ItemsSource = _FilterdBranch;

                    leBranch.Text = chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Recomputes the ticked branches and joins the cached clients to them on branch code.
        /// </summary>
        private void checkforBranchfilter()
        {
            try
            {
                _SelectedBranch = new List<GetBranchMaster>();
                if (leBranch.ItemsSource != null)
                    _SelectedBranch = (leBranch.ItemsSource as List<GetBranchMaster>).Where(x => x.NSelect).ToList();

                if (_SelectedBranch.Count > 0)
                {
                    var _FilterdClinet = (_Client.Join(_SelectedBranch,
                       client => client.BRCODE,
                    Branch => Branch.BRANCHCODE,
                    (client, Branch) => new { client, Branch }).OrderBy(a => a.client.FIBSACCT)).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        BRCODE = a.client.BRCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        SUBCODE = a.client.SUBCODE,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CTERMCODE = a.client.CTERMCODE,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE,
                        TOMailAddress = a.client.TOMailAddress
                    }).ToList();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Switches on the shortcut key panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Lists the three toolbar shortcuts shown in the info panel.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #region Events
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// Loading state, timer and inputs are restored before unpacking, so they recover even if
        /// unpacking throws. The grid gets the pool rows from container 0, or null when there are
        /// none.
        /// </summary>
        private void loData_getPoolDetailsCompleted(object sender, QD.getPoolDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            loData.getPoolDetailsCompleted -= loData_getPoolDetailsCompleted;
            myFlipper.StopTimer();         
            Enabledisablecontrol(true);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "")
                    && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    listpool = DeCompressor.Execute<List<modPoolDetails>>(mContainer[0].ListItem);

                    if (listpool.Count > 0)
                    grConIDDetails.ItemsSource = listpool;
                    else
                    grConIDDetails.ItemsSource = null;
                }
                else
                    grConIDDetails.ItemsSource = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                Enabledisablecontrol(true);
                myFlipper.StopTimer();
            }
          }

        /// <summary>
        /// Prints the pool text output from the returned zip stream. OutputIndex 0, 1 and 3 map to
        /// print types 1, 2 and 4, and a null result shows a no-data message.
        /// </summary>
        private void loData_DOSPoolDetailsCompleted(object sender, QD.DOSPoolDetailsCompletedEventArgs e)
        {
            loData.DOSPoolDetailsCompleted -= loData_DOSPoolDetailsCompleted;
            myFlipper.StopTimer();
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                        }
                    }
                    else
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            
        }

        /// <summary>
        /// Downloads and unpacks the pool report zip, then fills the report parameters from the
        /// company details and the current filter controls and shows the report.
        /// </summary>
        private void loWebSrv_getPoolDetailsRptCompleted(object sender, RP.getPoolDetailsRptCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                IsLoading = false;
                // This handler detaches a data service handler, not its own report service
                // subscription.
                loData.getBeneficiarydetailsCompleted -= loData_getBeneficiarydetailsCompleted;
                Enabledisablecontrol(true);
                lcBendpdet = string.Empty;

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mContainer, true, "", ""))
                {
                    string lcZipFileName = e.Result.ZipName;
                    if (!string.IsNullOrWhiteSpace(lcZipFileName))
                    {
                        clsZipFile oFile = loWebSrv.DownloadFile(lcZipFileName);
                        if (oFile != null)
                        {
                            DeCompressor.UnZipFile(oFile, ".txt", false);
                            // Moves the unpacked file, named after the downloaded name with ".txt"
                            // replaced by ".zip", to the name the service returned. File.Move
                            // throws if that target already exists, and the catch then logs the
                            // error without showing a report.
                            File.Move(bllBase.getDownloadPath() + oFile.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcZipFileName);
                        }
                    }
                    var rptBeneficaryPoolDtl = new BeneficiaryDetails();
                    rptBeneficaryPoolDtl.Parameters["pcCalledFrom"].Value = TransStatement;

                    string lcAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;

                    rptBeneficaryPoolDtl.Parameters["pcTelnofen"].Value = CurrentCompany.Telnofen;
                    rptBeneficaryPoolDtl.Parameters["pcAddress1"].Value = lcAddress;
                    rptBeneficaryPoolDtl.Parameters["pcFinancialyear"].Value = CurrentCompany.FinancialYear;
                    rptBeneficaryPoolDtl.Parameters["pcZipFileName"].Value = lcZipFileName;

                    rptBeneficaryPoolDtl.Parameters["pcInclDirectpayout"].Value = cboSelectionCriteria.Text.Contains("Include Direct Payout") ? "Y" : "N";
                    rptBeneficaryPoolDtl.Parameters["pcUploadtype"].Value = (cboTrantypeUpload.Text); ;
                    // Takes the first ten characters of the editor value's text, which is the date
                    // part when the current culture writes the date as dd/MM/yyyy.
                    rptBeneficaryPoolDtl.Parameters["pdStartdate"].Value = dtStartDate.EditValue.ToString().Substring(0, 10);
                    rptBeneficaryPoolDtl.Parameters["pdEnddate"].Value = dtEndDate.EditValue.ToString().Substring(0, 10);
                    rptBeneficaryPoolDtl.Parameters["pcExchange"].Value = chkExch.IsChecked == true ? "All Exchanges" : leExch.Text;

                    #region Report Setting Common

                    // The report model is created only for its effect of showing the report over
                    // this control.
                    new ReportModel(rptBeneficaryPoolDtl, this, null, true);

                    #endregion
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shared completion for the scrip and client fetches. tcOption, set just before each
        /// request, decides whether the result fills the scrip lookup or the search grid.
        /// </summary>
        private void loData_getScripCompleted(object sender, QD.getScripCompletedEventArgs e)
        {
            loData.getScripCompleted -= loData_getScripCompleted;

            IsLoading = false;
            mContainer = new List<ListContainer>();

            try
            {
                if (tcOption.Equals("SCRIP"))
                {
                    if (DeCompressor.ErrorHandle(e.Error, "")
                        && DeCompressor.Execute(e.Result, out mContainer, true))
                    {
                        // The fetched scrips become both the cache and the lookup items, and the
                        // text reads "(All Selected)".
                        leScrip.ItemsSource = _Scrip = DeCompressor.Execute<List<BenTranscriplist>>(mContainer[0].ListItem);
                        leScrip.Text = "(All Selected)";
                    }
                }
                else if (tcOption.Equals("CLIENT"))
                {
                    ClientSearchwindow.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(e.Error, "")
                        && DeCompressor.Execute(e.Result, out mContainer, true))
                    {
                        _Client = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                        if (_Client.Count > 0)
                            ClientSearchwindow.GridControl.ItemsSource = _Client.OrderBy(x => x.FIBSACCT);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Downloads and unpacks the beneficiary report zip, then fills the report parameters,
        /// including the shortened DP summary, and shows the report.
        /// </summary>
        private void loWebSrv_getBenTransactionstmtCompleted(object sender, RP.getBenTransactionstmtCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                IsLoading = false;
                loWebSrv.getBenTransactionstmtCompleted -= loWebSrv_getBenTransactionstmtCompleted;
                mList = null;
                Enabledisablecontrol(true);
                lcBendpdet = string.Empty;

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mList, true, "", ""))
                {
                    string lcZipFileName = e.Result.ZipName;
                    if (!string.IsNullOrWhiteSpace(lcZipFileName))
                    {
                        clsZipFile oFile = loWebSrv.DownloadFile(lcZipFileName);
                        if (oFile != null)
                        {
                            DeCompressor.UnZipFile(oFile, ".txt", false);
                            File.Move(bllBase.getDownloadPath() + oFile.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcZipFileName);
                        }
                    }

                    var rptBeneficaryPoolDtl = new BeneficiaryDetails();

                    // POA mode is passed to the report as "BenDetailsPOAp", matching what was sent
                    // to the service.
                    rptBeneficaryPoolDtl.Parameters["pcCalledFrom"].Value= TransStatement == "BenDetailsPOA" ? "BenDetailsPOAp" : TransStatement;

                    lcAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;

                    rptBeneficaryPoolDtl.Parameters["pcTelnofen"].Value = CurrentCompany.Telnofen;
                    rptBeneficaryPoolDtl.Parameters["pcAddress1"].Value = lcAddress;
                    rptBeneficaryPoolDtl.Parameters["pcFinancialyear"].Value = CurrentCompany.FinancialYear;
                    rptBeneficaryPoolDtl.Parameters["pcZipFileName"].Value = lcZipFileName;

                    rptBeneficaryPoolDtl.Parameters["pcInclDirectpayout"].Value = cboSelectionCriteria.Text.Contains("Include Direct Payout") ? "Y" : "N";
                    rptBeneficaryPoolDtl.Parameters["pcUploadtype"].Value = (cboTrantypeUpload.Text); ;
                    rptBeneficaryPoolDtl.Parameters["pdStartdate"].Value = dtStartDate.EditValue.ToString().Substring(0, 10);
                    rptBeneficaryPoolDtl.Parameters["pdEnddate"].Value = dtEndDate.EditValue.ToString().Substring(0, 10);

                    lcBendpdet = string.Empty;

                    // Same summary rule as the print path: "(All Selected)", the full text, or
                    // three parts followed by ",...".
                    if (leDpdetails.Text.ToString().Equals("(All Selected)"))
                    {
                        lcBendpdet = "(All Selected)";
                    }
                    else
                    {
                        string[] lcstr = leDpdetails.Text.ToString().Split(';');

                        if (lcstr.Count() > 3)
                        {
                            lcBendpdet = lcstr[0] + "," + lcstr[1] + "," + lcstr[2] + ",...";
                        }
                        else
                        {
                            lcBendpdet = leDpdetails.Text.ToString().Trim();
                        }
                    }    
                    rptBeneficaryPoolDtl.Parameters["pcBendpcode"].Value = lcBendpdet;
                    // Codes and ids are already combined in pcBendpcode, so the separate id
                    // parameter is left empty.
                    rptBeneficaryPoolDtl.Parameters["pcBendpid"].Value = string.Empty;

                    rptBeneficaryPoolDtl.Parameters["pcExchange"].Value = chkExch.IsChecked == true ? "All Exchanges" : leExch.Text;
                    
                   
                   #region Report Setting Common

                    new ReportModel(rptBeneficaryPoolDtl, this, null, true);

                    #endregion
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Replaces the exchange cache through the out parameter, binds it and selects the first
        /// exchange.
        /// </summary>
        private void loData_getExchCompleted(object sender, QD.getExchCompletedEventArgs e)
        {
            IsLoading = false;
            loData.getExchCompleted -= loData_getExchCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "")
                    && DeCompressor.Execute(e.Result, out _Exchange, true))
                {
                    leExch.ItemsSource = _Exchange;
                    leExch.SelectedItem = _Exchange.FirstOrDefault();
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The reply carries several containers. Branch reads index 0, zone index 1 and region
        /// index 2, chosen by the user state passed with the request.
        /// </summary>
        private void loData_getMasterDetCompleted(object sender, QD.getMasterDetCompletedEventArgs e)
        {
            try
            {
                loData.getMasterDetCompleted -= loData_getMasterDetCompleted;
                listContainer = new List<ListContainer>();

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out listContainer, true))
                {                    
                    if (e.UserState.ToString() == "Branch")
                    {
                        leBranch.ItemsSource = _Branch = DeCompressor.Execute<List<GetBranchMaster>>(listContainer[0].ListItem);
                    }
                    if (e.UserState.ToString() == "Zone")
                    {
                        leZone.ItemsSource = _Zone = DeCompressor.Execute<List<GetZonalMaster>>(listContainer[1].ListItem);
                    }
                    if (e.UserState.ToString() == "Region")
                    {
                        leRegion.ItemsSource = _Region = DeCompressor.Execute<List<GetRegionMaster>>(listContainer[2].ListItem);
                    }
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the generated zip to PrintFactory. "File" maps to type 2, "Printer" to 1 and any
        /// other value, that is "Dos Preview", to 4, the same numbers the pool text handler uses.
        /// </summary>
        private void loData_getBeneficiaryDetDosprintCompleted(object sender, QD.getBeneficiaryDetDosprintCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                Enabledisablecontrol(true);
                IsLoading = false;
                loData.getBeneficiaryDetDosprintCompleted -= loData_getBeneficiaryDetDosprintCompleted;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {

                    int lnPtype = _PrintOptionsSC.PrintOption.Equals("File") ? 2 : (_PrintOptionsSC.PrintOption.Equals("Printer") ? 1 : 4);//Print == 1, File == 2
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnPtype, null, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ticks every beneficiary, binds the lookup as "(All Selected)" and selects the first
        /// upload type. It then binds a default row holding the company's start and end dates as
        /// mainlayout's DataContext.
        /// </summary>
        void loData_GetBenidCompleted(object sender, QueryDataProxy.GetBenidCompletedEventArgs e)
        {
            IsLoading = false;
            loData.GetBenidCompleted -= loData_GetBenidCompleted;
            try
            {
                _Mainlist = new List<BeneficiaryDetailsSC>();
                if (DeCompressor.ErrorHandle(e.Error, "")
                      && DeCompressor.Execute(e.Result, out _Benid, true))
                {

                    if (_Benid.Count > 0)
                    {
                        foreach (GetBenMaster benid in _Benid)
                        {
                            benid.NSelect = true;
                        }

                    }
                    leDpdetails.ItemsSource = _Benid;
                    leDpdetails.Text = "(All Selected)";
                }
                cboTrantypeUpload.SelectedIndex = 0;

                // _Mainlist was just recreated, so this default row is always added, even when the
                // beneficiary fetch fails.
                if (_Mainlist.Count == 0)
                {
                    _Mainlist.Add(new BeneficiaryDetailsSC
                    {
                        DSTARTTRANDATE = Convert.ToDateTime(CurrentCompany.Startdate),
                        DENDTRANDATE = Convert.ToDateTime(CurrentCompany.Enddate),
                        CTRANSUPLOADTYPE = cboTrantypeUpload.Text,
                    });
                }

                mainlayout.DataContext = _Mainlist[0];
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unpacks the large beneficiary result into the grid and shows a no-data message when it
        /// is empty. A null result or an error leaves the grid on the empty list bound by Refresh.
        /// </summary>
        void loData_getBeneficiarydetailsCompleted(object sender, QD.getBeneficiarydetailsCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            Enabledisablecontrol(true);
            try
            {
                loData.getBeneficiarydetailsCompleted -= loData_getBeneficiarydetailsCompleted;
                mclsZipFile = null;

                if (DeCompressor.ErrorHandle(e.Error, "")
                      && e.Result != null && DeCompressor.Execute(e.Result, out mclsZipFile, true))
                {
                    _MainCllist = DeCompressor.DeSerializeLarge<BeneficiaryDetailsSC>(mclsZipFile, true);
                    grConIDDetails.ItemsSource = _MainCllist;

                    if (_MainCllist.Count() == 0)
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                Enabledisablecontrol(true);
                myFlipper.StopTimer();
            }
        }
        #endregion Events

        #region Master Page Methods

        /// <summary>
        /// Title depends on the mode, with any non-pool, non-POA string treated as the beneficiary
        /// statement.
        /// </summary>
        public string GetTitle()
        {
            if (TransStatement == "PoolDetails")
                return "Pool Details Transaction Statement";
            else if (TransStatement == "BenDetailsPOA")
                return "POA Details Transaction Statement";
            else
                return "Beneficiary Account Transaction Statement";
        }

        /// <summary>
        /// The beneficiary lookup is the control that receives focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return leDpdetails;
            }
        }

        /// <summary>
        /// Aborts each service client, detaches every handler this class attached, then nulls
        /// strings, lists and control references so the screen holds nothing after it closes.
        /// </summary>
        public void Dispose()
        {
            if (loData != null)
            {
                // Aborting first stops pending calls, so their handlers are detached before any
                // late completion arrives.
                loData.Abort();
                loData.getPoolDetailsCompleted -= loData_getPoolDetailsCompleted;
                loData.DOSPoolDetailsCompleted -= loData_DOSPoolDetailsCompleted;
                loData.getBeneficiarydetailsCompleted -= loData_getBeneficiarydetailsCompleted;
                loData.getBeneficiaryDetDosprintCompleted -= loData_getBeneficiaryDetDosprintCompleted;
                loData.GetBenidCompleted -= loData_GetBenidCompleted;
                loData.getExchCompleted -= loData_getExchCompleted;
                loData.getMasterDetCompleted -= loData_getMasterDetCompleted;
                loData.getScripCompleted -= loData_getScripCompleted;
                loData = null;
            }
            if (loWebSrv != null)
            {

                loWebSrv.Abort();
                loWebSrv.getBenTransactionstmtCompleted -= loWebSrv_getBenTransactionstmtCompleted;
                loWebSrv.getPoolDetailsRptCompleted -= loWebSrv_getPoolDetailsRptCompleted;
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            OptionCalledFor = null;
            tcBeneficiaryfilter = null;
            tcOption = null;
            TransStatement = null;
            lcFilter = null;
            tcMainstring = null;
            Selectedscrip = null;
            SelectedZone = null;
            selectedRegion = null;
            selectedBranch = null;

            SelectedBen = null;
            selectionCriteria = null;


            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            passselectedClients = null;
            OrCond = null;
            lcStr = null;
            sRepHdr = null;
            lcColorField = null;
            lcColor = null;
            lcBendpdet = null;
            lcFileNamePreview = null;
            lcAddress = null;

            // Handlers on the print window, dialog and search window are detached only when those
            // objects exist.
            if (dxZoom != null)
                dxZoom.Closed -= dxZoom_Closed;
            
            if (usrBillPrintOption != null)
            {
                usrBillPrintOption.Loaded -= usrBillPrintOption_Loaded;
                usrBillPrintOption.OkClickEvent -= usrBillPrintOption_OkClickEvent;
            }
            if (ClientSearchwindow != null)
            {
                ClientSearchwindow.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                ClientSearchwindow.SearchDone -= UdsSearch_SearchDone;
                ClientSearchwindow.Closed -= UdsSearch_Closed;
            }

            // Each lookup loses its key and popup handlers and its items before the field is
            // nulled.
            if (leZone != null)
            {
                leZone.KeyDown -= new KeyEventHandler(leBranch_Keydown);
                leZone.PopupClosed -= new ClosePopupEventHandler(leZone_popupclosed);
                leZone.ItemsSource = null;
                leZone = null;
            }
            if (leBranch != null)
            {
                leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
                leBranch.KeyDown -= new KeyEventHandler(leBranch_Keydown);
                leBranch.ItemsSource = null;
                leBranch = null;
            }
            if (leExch != null)
            {
                leExch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
                leExch.KeyDown -= new KeyEventHandler(leExch_Keydown);
                leExch.ItemsSource = null;
                leExch = null;
            }
            if (leRegion != null)
            {
                leRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
                leRegion.KeyDown -= new KeyEventHandler(leBranch_Keydown);
                leRegion.ItemsSource = null;
                leRegion = null;
            }
            if (leScrip != null)
            {
                leScrip.PopupClosed -= new ClosePopupEventHandler(leScrip_popupclosed);
                leScrip.KeyDown -= new KeyEventHandler(leBranch_Keydown);
                leScrip.ItemsSource = null;
                leScrip = null;
            }
            if(leDpdetails !=null)
            {
                leDpdetails.PopupClosed -= new ClosePopupEventHandler(leDpdetails_popupclosed);
                leDpdetails.ItemsSource = null;
                leDpdetails = null;
            }
         

            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = null;
                cboSelectionCriteria.ValueMember = null;
                cboSelectionCriteria = null;
            }
            if (cboTrantypeUpload != null)
            {
                cboTrantypeUpload.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
                cboTrantypeUpload.DataContext = null;
                cboTrantypeUpload.ItemsSource = null;
                cboTrantypeUpload.DisplayMember = null;
                cboTrantypeUpload.ValueMember = null;
                cboTrantypeUpload = null;
            }
            if (cmbDepo != null)
            {
                cmbDepo.DataContext = null;
                cmbDepo.ItemsSource = null;
                cmbDepo.DisplayMember = null;
                cmbDepo.ValueMember = null;
                cmbDepo = null;
            }
            

            // The check boxes are used without a null check, so they must still be set when
            // Dispose runs.
            chkBranchSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireClient.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireScrip.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireZone.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkExch.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            // Each list is cleared before its field is nulled, which empties it for any other
            // holder of the same instance.
            if (_MainCllist != null)
                _MainCllist.Clear();
            _MainCllist = null;
           

            if (_Benid != null)
                _Benid.Clear();
            _Benid = null;


            if (_Region != null)
                _Region.Clear();
            _Region = null;

            if (_Branch != null)
                _Branch.Clear();
            _Branch = null;

            if (_Zone != null)
                _Zone.Clear();
            _Zone = null;

            if (_Exchange != null)
                _Exchange.Clear();
            _Exchange = null;

            if (_Client != null)
                _Client.Clear();
            _Client = null;


            if (_Mainlist != null)
                _Mainlist.Clear();
            _Mainlist = null;

            if (_Scrip != null)
                _Scrip.Clear();
            _Scrip = null;

            if (SelCri != null)
                SelCri.Clear();
            SelCri = null;

            if (listpool != null)
                listpool.Clear();
            listpool = null;

            if (_SelectedBranch != null)
                _SelectedBranch.Clear();
            _SelectedBranch = null;

            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;

            if (mList != null)
                mList.Clear();
            mList = null;

            if (listContainer != null)
                listContainer.Clear();
            listContainer = null;

            if (mclsZipFile != null)
                mclsZipFile.Clear();
            mclsZipFile = null;

            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;


            // Remaining references to the parameter object, the dialogs and the XAML-named
            // controls are dropped.
            param = null;
            grConIDDetails.ItemsSource = null;

            usrBillPrintOption = null;
            _PrintOptionsSC = null;
            dxZoom = null;
            ClientSearchwindow = null;
            grdClUDSColumnGenrte = null;
            _SearchGrid = null;

            fillcombo = null;
            mainlayout = null;
            chkEntireZone = null;
            lblZone = null;
            chkEntireRegion = null;
            chkBranchSelection = null;
            _CurrCRUDControl = null;
            chkExch = null;
            lblExch = null;
            chkEntireScrip = null;
            lblScrip = null;
            leScrip = null;
            chkEntireClient = null;
            lblClient = null;
            ctxtAccountcode = null;
            lytdpcode = null;
            leDpdetails = null;
            lytdepo = null;
            tdMarketdate = null;
            dtStartDate = null;
            dtEndDate = null;
            laySele = null;
            lyMarketDate = null;
            myFlipper = null;
            btnBasic = null;
            grConIDDetails = null;
            grClBendpcode = null;
            grClBendpid = null;
            grClISINcode = null;
            grClscripcode = null;
            grClscripname = null;
            grCldate = null;
            grClClcode = null;
            grClClname = null;
            grClExch = null;
            grClBooktype = null;
            grClVallan = null;
            grClTransno = null;
            grClTransdesc = null;
            grClDeposit = null;
            grClWithdrwa = null;
            grClBalance = null;
            grBalanceVal = null;
            grClDpId = null;
            grClDpCode = null;
            grClDep = null;
            grClWith = null;
            grClBal = null;
            grVwIDDetails = null;
        }
        #endregion Master Page Methods
    }
}
