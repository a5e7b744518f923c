/*
 * Builds and configures a single control that serves several report screens, chosen by the option
 * name passed to its constructor. The constructor resets every field, picks the tab header, calls
 * InitializeComponent and ShortCutBind, then shows, hides, reorders and relabels layout groups and
 * grid columns for the chosen option. It then calls Pageload, which prepares either the lookup
 * lists and selection checkboxes or the three progress tiles, and Actionfunctions, which connects
 * the toolbar buttons to their click handlers. Some options get more column changes only after
 * those two calls. Everything reads OptionName, so it must be set before Pageload runs.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo;
using System.Windows.Threading;
using Microsoft.Win32;
using Model;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails {
    /// <summary>
    /// Interaction logic for BeneficiaryAccounts.xaml
    /// </summary>
    public partial class BeneficiaryAccounts : BaseControl, IBaseControl {
        /// <summary>
        /// Takes the option name that selects which screen to build; OptName must not be null,
        /// because the first branch calls OptName.Equals on it.
        /// </summary>
        public BeneficiaryAccounts(string OptName) {
            #region Local Variable

            // Resets every field to null, empty or zero before the screen is built. Lookup and
            // result collections stay null here and are created in Pageload only for the options
            // that use them.
            loData = null;
            loWebSrv = null;
            proxyday = null;
            mOptionHistory = null;
            mClient = null;
            _ReportProgressDuplexProxy = null;
            _Mainlist = null;
            _MainCllist = null;
            _Benid = null;
            _Branch = null;
            _Zone = null;
            _Region = null;
            _Exchange = null;
            // The seven benaccount lists and the pledge list start empty rather than null, so code
            // that reads them before any data loads sees a count of zero.
            benlist = new List<benaccount>();
            benlist2 = new List<benaccount>();
            benlist3 = new List<benaccount>();
            benlist4 = new List<benaccount>();
            benlist5 = new List<benaccount>();
            benlist6 = new List<benaccount>();
            benlist7 = new List<benaccount>();
            listPledgeDetails = new List<PledgeDetails>();
            _GetBranchMaster = null;
            _ZoneSelected = null;
            _RegionSelected = null;
            _BranchSelected = null;
            mList = null;
            mContainer = null;
            lstExchange = null;
            lstShortcutInfo = null;
            mListContainer = null;
            mPledgeList = null;
            generateCol = new SearchBox();
            grdColumnGenerate = new SearchBox();
            usrBillPrintOption = null;

            _PrintOptionsSC = new PrintOptionsSC();
            mSearchBox = new LDSearchWindow();


            dxZoom = null;
            oUpload = null;

            objSFD = new SaveFileDialog();
            refclick = false;
            SortingFlag = false;
            lnCount = 0;
            lnMenuUniqueID = 0;
            tcxmlfilename = string.Empty;
            OptionName = string.Empty;
            CurrentCtrlName = string.Empty;
            OptionCalledFor = string.Empty;
            tcBeneficiaryfilter = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            lcBendpdet = string.Empty;
            strFrom = string.Empty;
            strTo = string.Empty;
            strAccountFrom = string.Empty;
            strAccountTo = string.Empty;
            sRepHdr = string.Empty;
            lcColorField = string.Empty;
            lcColor = string.Empty;
            lcStr = string.Empty;
            lcMainMenu = string.Empty;
            lcMenuName = string.Empty;
            selectionCriteria = string.Empty;
            selectedRegion = string.Empty;
            SelectedZone = string.Empty;
            selectedBranch = string.Empty;
            SelectedBen = string.Empty;
            OrCond = string.Empty;
            tcMainstring = string.Empty;
            mOrderBy = string.Empty;
            lcFilter = string.Empty;
            tcFilepath = string.Empty;
            lcScrip = string.Empty;
            lcClcode = string.Empty;
            lcFileName = string.Empty;
            
         
            #endregion

            // Chooses the tab header from the option name: "brHoldingDet1625" gives "Pledge
            // Details", "brInspection2757" and "brHoldingDet334" give "Beneficiary Accounts",
            // "brHoldingDet2909" gives "Pledge Holding", and any other name, including
            // "brMISReports1367", gives "Stock Ageing Analysis".
            if (OptName.Equals("brHoldingDet1625"))
                TabHeader = "Pledge Details";
            else if (OptName == "brInspection2757")
                TabHeader = "Beneficiary Accounts";
            else if (OptName == "brHoldingDet2909")
                TabHeader = "Pledge Holding";
            else
                TabHeader = OptName.Equals("brHoldingDet334") ? "Beneficiary Accounts" : "Stock Ageing Analysis";
            // InitializeComponent creates the named XAML controls, so every later line that
            // touches a control must come after it.
            InitializeComponent();
            // OptionName is still empty from the reset above until this line; Pageload and the
            // branches below compare against it.
            OptionName = OptName;
            ShortCutBind();

            // For every option except the inspection one, the grid caption is set here;
            // "brHoldingDet334" gets the holding caption and all others get the ageing caption,
            // which the two pledge branches below then overwrite.
            if (OptionName != "brInspection2757")
                LayGridInfo.Caption = OptionName.Equals("brHoldingDet334") ? "Beneficiary Holding Details" : "Stock Ageing Analysis Details";
            // Pledge details layout: uses report code "843", shows the pledge DP and market date
            // groups, and hides the DP date and exchange groups.
            if (OptName.Equals("brHoldingDet1625")) {
                grVwIDDetails.ReportCode = "843";
                lyPledgeDp.Visibility = Visibility.Visible;
                lyDpDt.Visibility = Visibility.Collapsed;
                LayGridInfo.Caption = "Pledge Details";
                lyExchange.Visibility = Visibility.Collapsed;
                // The date editors' display text is passed through Helper.year4Dig and then parsed
                // strictly as day/month/four-digit year with the en-GB culture. ParseExact throws
                // a FormatException if the text does not match that pattern.
                dtDateUpto.EditValue = DateTime.ParseExact(Helper.year4Dig(dtDateUpto.DisplayText), "dd/MM/yyyy",
                    new System.Globalization.CultureInfo("en-GB"));
                dtDateMarket.EditValue = DateTime.ParseExact(Helper.year4Dig(dtDateMarket.DisplayText), "dd/MM/yyyy",
                    new System.Globalization.CultureInfo("en-GB"));
                lyMarketdt.Visibility = Visibility.Visible;
                // Hides the transaction, quantity and value columns used by the other screens,
                // then shows the pledge DP, beneficiary DP, company, market value and un-pledged
                // quantity columns.
                grClTransactionDate.Visible = grClscripname.Visible = grClVallan.Visible = grClScripqty.Visible = grClmrkrate.Visible = false;
                grClClientqty.Visible = grClBenQty.Visible = grClFreeqty.Visible = grClPledgeqty.Visible = grClclvalue.Visible = grClScripvalue.Visible = grClNoOfDays.Visible = false;
                grClpldpid.Visible = grClpldpcode.Visible = grClBendpcode.Visible = grClBendpid.Visible = grClcompname.Visible = true;
                grClmarketValue.Visible = grClmarketRt.Visible = grClnNetQty.Visible = grClUnPledgeQty.Visible = true;
                // Sets a fixed column order from 0 to 13, starting with ISIN and scrip code and
                // ending with market rate and market value.
                grClISINcode.VisibleIndex = 0;
                grClScripcofe.VisibleIndex = 1;
                grClcompname.VisibleIndex = 2;
                grClClcode.VisibleIndex = 3;
                grClClname.VisibleIndex = 4;
                grClpldpid.VisibleIndex = 5;
                grClpldpcode.VisibleIndex = 6;
                grClBendpcode.VisibleIndex = 7;
                grClBendpid.VisibleIndex = 8;
                grClQty.VisibleIndex = 9;
                grClUnPledgeQty.VisibleIndex = 10;
                grClnNetQty.VisibleIndex = 11;
                grClmarketRt.VisibleIndex = 12;
                grClmarketValue.VisibleIndex = 13;
                grClBendpcode.Header = "Beneficiary DP Code";
                grClBendpid.Header = "Beneficiary DP ID";
                grClcompname.Width = grClClname.Width = 180;
            }

            // Pledge holding layout: shows the pledge DP and market date groups, relabels the
            // pledge DP group as "Dp Code" and turns off printing.
            if (OptName == "brHoldingDet2909") {
                lyPledgeDp.Visibility = lyMarketdt.Visibility = Visibility.Visible;
                lyDpDt.Visibility = Visibility.Collapsed;
                LayGridInfo.Caption = "Pledge Holding";
                lyPledgeDp.Label = "Dp Code";
                btnBasic.ShowPrint = false;
                lyExchange.Visibility = Visibility.Collapsed;
                grClclvalue.Width = grClISINcode.Width = 120;
                dtDateUpto.EditValue = DateTime.ParseExact(Helper.year4Dig(dtDateUpto.DisplayText), "dd/MM/yyyy",
                    new System.Globalization.CultureInfo("en-GB"));
                grClQty.Header = "Scrip Wise Qty";
                grClScripqty.Header = "Scrip (Dp Code) Wise Qty";
                grClTransactionDate.Visible = false;
                grClVallan.Visible = false;
                grClBenQty.Visible = grClFreeqty.Visible = grClPledgeqty.Visible = grBkType.Visible = grClScripvalue.Visible = grClNoOfDays.Visible = false;
                // Removing these columns from the column chooser stops the user from bringing back
                // columns this screen does not fill.
                grClTransactionDate.ShowInColumnChooser = grClVallan.ShowInColumnChooser = grBkTypeCd.ShowInColumnChooser = grBkType.ShowInColumnChooser = grClUnPledgeQty.ShowInColumnChooser = grClnNetQty.ShowInColumnChooser = grClpldpid.ShowInColumnChooser = grClpldpcode.ShowInColumnChooser = grClmarketValue.ShowInColumnChooser = grClIllVal.ShowInColumnChooser = grScIllVal.ShowInColumnChooser = grScValValue.ShowInColumnChooser = grClcompname.ShowInColumnChooser = false;
                grClISINcode.VisibleIndex = 0;
                grClScripcofe.VisibleIndex = 1;
                grClscripname.VisibleIndex = 2;
                grClClcode.VisibleIndex = 3;
                grClClname.VisibleIndex = 4;
                grClpldpid.VisibleIndex = 5;
                grClpldpcode.VisibleIndex = 6;
                grClBendpcode.VisibleIndex = 7;
                grClBendpid.VisibleIndex = 8;
                // Quantity columns run in the order Qty at 9, scrip quantity at 10 and client
                // quantity at 11, even though they are assigned here out of that order.
                grClClientqty.VisibleIndex = 11;
                grClScripqty.VisibleIndex = 10;
                grClQty.VisibleIndex = 9;
                grClmarketRt.VisibleIndex = 12;
                grClmarketValue.VisibleIndex = 13;
            }
           

            // Pageload prepares the lists or tiles for the option, then Actionfunctions connects
            // the toolbar. The option-specific column changes that follow run only after both
            // calls.
            Pageload();
            Actionfunctions();
            // The beneficiary holding screen shows the quantity, valuation and haircut-factor
            // columns, hides the date and age columns, and defaults the market date to today.
            if (OptionName.Equals("brHoldingDet334")) {
                grClTransactionDate.Visible = grClNoOfDays.Visible = false;
                grClBenQty.Visible = false;
                grClPledgeqty.Visible = grClmrkrate.Visible = grClclvalue.Visible = grClScripvalue.Visible = grClivalvalue.Visible = grScValValue.Visible = grClIllVal.Visible = grScIllVal.Visible = grScBenValFac.Visible = true;
                grClQty.Visible = grScValFac.Visible = true;
                dtDateMarketDt.EditValue = DateTime.Today;
            }

            // This option keeps the ageing header and caption chosen above, uses report code
            // "844", shows transaction date, number of days and beneficiary quantity, and hides
            // the value columns.
            if (OptionName.Equals("brMISReports1367")) {
                grVwIDDetails.ReportCode = "844";
                grClTransactionDate.Visible = grClNoOfDays.Visible = grClBenQty.Visible = true;
                grClQty.Visible = grClPledgeqty.Visible = grClmrkrate.Visible = grClclvalue.Visible = grClScripvalue.Visible = grClVallan.Visible = grClScripqty.Visible = false;
                grClClientqty.Visible = false;
                dtDateMarketDt.EditValue = DateTime.Today;
            }

            // Inspection layout: turns on export and link, turns off save, delete, Excel and
            // print, and swaps the holding grid and selection groups for the beneficiary account
            // groups.
            if (OptionName == "brInspection2757") {
                btnBasic.ShowExport = btnBasic.ShowLink = true;
                btnBasic.SetEnable(ButtonType.Save, false);
                btnBasic.ShowExcel = false;
                btnBasic.ShowPrint = false;
                // The start date is moved back to the Monday of the previous week and the end date
                // to the previous Saturday, counting Sunday as day 0. On a Wednesday (day 3), the
                // start is today minus 9 days and the end is today minus 4 days. On a Sunday, the
                // start is minus 6 days and the end is minus 1 day.
                tdStartdate.DateTime = DateTime.Today.AddDays(-7).AddDays(-(int)DateTime.Today.DayOfWeek + 1);
                tdEnddate.DateTime =
                    DateTime.Today.AddDays(-2).AddDays(-(int)DateTime.Today.DayOfWeek + 1);
                lyExchange1.View = LayoutGroupView.Group;
                lySingPro.Visibility = lyIgRemi.Visibility = lyPledgehold.Visibility = lyOwnPoa.Visibility = lyNewFormat.Visibility = lyOldFormat.Visibility = Visibility.Visible;
                grpEntireClient.Visibility = Visibility.Visible;
                lgdpselect.Visibility = lgbranch.Visibility = lgregion.Visibility = lgzone.Visibility = lyExchange.Visibility = Visibility.Collapsed;
                layoutFlip.Visibility = Visibility.Collapsed;
                lyExchange1.Visibility = exchange.Visibility = Visibility.Visible;
                lygrpbenaccname.Visibility = Visibility.Visible;
                lygrpbenaccname.Height = 240;
                lygrpbenaccname.IsCollapsible = true;
                btnBasic.SetEnable(ButtonType.Delete, false);
                lystartdt.Visibility = lyenddt.Visibility= Visibility.Visible;
                grClQty.Visible = grClPledgeqty.Visible = grClmrkrate.Visible = grClclvalue.Visible = grClScripvalue.Visible=grClivalvalue.Visible= grScValValue.Visible = grClIllVal.Visible =grScIllVal.Visible=grScBenValFac.Visible= false;
                grScValFac.Visible = false;
                LayGridInfo.Visibility = Visibility.Collapsed;
                laygridbenacc.Visibility = Visibility.Visible;
                filexc();
                // gridcolumngenerator is called once for each of the seven grids, from
                // logridbenacc to logridbenacc6.
                gridcolumngenerator(logridbenacc); 
                gridcolumngenerator(logridbenacc1); 
                gridcolumngenerator(logridbenacc2); 
                gridcolumngenerator(logridbenacc3); 
                gridcolumngenerator(logridbenacc4); 
                gridcolumngenerator(logridbenacc5);
                gridcolumngenerator(logridbenacc6);


            }
        }

        /// <summary>
        /// Branches on OptionName, so it must run after OptionName is assigned in the constructor.
        /// </summary>
        private void Pageload() {
            if (OptionName != "brInspection2757") {
                #region Global Variable


                // Creates the result and lookup collections that the constructor left null, before
                // FillDetails runs.
                _Mainlist = new List<BeneficiaryholdingSC>();
                _MainCllist = new ObservableCollection<BeneficiaryholdingSC>();
                _Benid = new List<GetBenMaster>();
                _Region = new List<GetRegionMaster>();
                _Branch = new List<GetBranchMaster>();
                _Zone = new List<modZonalMaster>();
                _Exchange = new List<ExchwithFirm>();
                #endregion 
                // Starts with entire branch, exchange, region and zone all selected, with their
                // lookup editors disabled. A user must clear a checkbox before choosing specific
                // values.
                chkBranchSelection.IsChecked = true;
                chkExch.IsChecked = true;
                chkEntireRegion.IsChecked = true;
                chkEntireZone.IsChecked = true;
                leBranch.IsEnabled = false;
                leExch.IsEnabled = false;
                leZone.IsEnabled = false;
                leRegion.IsEnabled = false;
                // FillDetails runs last, after the collections exist and the checkbox state is
                // set.
                FillDetails();
            }
            else if (OptionName == "brInspection2757") {
                // The inspection screen only needs the exchange list, and its exchange lookup
                // starts enabled instead of disabled.
                _Exchange = new List<ExchwithFirm>();
                leExch.IsEnabled = true;
                // The Pending, Success and Failed tiles all start with a progress range of zero
                // and a percentage of 100.
                controlPendingContext = new MyTileClass
                {
                    Label = "Pending",
                    ProgressMaxValue = 0,
                    ProgressValue = 0,
                    Percentage = 100
                };
                controlSuccessContext = new MyTileClass
                {
                    Label = "Success",
                    ProgressMaxValue = 0,
                    ProgressValue = 0,
                    Percentage = 100
                };
                controlFailedContext = new MyTileClass
                {
                    Label = "Failed",
                    ProgressMaxValue = 0,
                    ProgressValue = 0,
                    Percentage = 100
                };
                // Each tile control is bound to its own context object, so changes to a context's
                // properties show on the matching tile.
                controlPending.DataContext = controlPendingContext;
                controlSuccess.DataContext = controlSuccessContext;
                controlFailed.DataContext = controlFailedContext;


            }
           
        }


        #region Action Functions

        /// <summary>
        /// Stores btnBasic as the current CRUD control and gives each toolbar button a delegate
        /// that runs its click handler and then returns true. The link button is the exception: it
        /// returns whatever CommandLink returns.
        /// </summary>
        private void Actionfunctions()
        {
            _CurrCRUDControl = btnBasic;
            btnBasic.ExcelFunc = () => { btnBasic_Excelclick(); return true; };
            btnBasic.RefreshFunc = () => { btnBasic_Refreshclick(); return true; };
            btnBasic.PrintFunc = () => { btnBasic_Printclick(); return true; };
            btnBasic.ExportFunc = () => { btnBasic_Exportclick(); return true; };
            btnBasic.LinkFunc = () => CommandLink();
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion
    }
}
