/*
 * Compares the firm's own turnover with exchange turnover over a date range, filtered by zone,
 * region, branch and firm, and shows the result in one of two grids. On construction the toolbar
 * callbacks are bound, the start and end dates are taken from the current company, and the filter
 * lists are requested asynchronously. Their completion handler fills the lookups and selects the
 * first compare type. Picking a compare type swaps the visible layout and rebuilds that grid's
 * columns from pipe-separated definitions. Refresh sends the filters to the report service, and
 * its completion handler binds the rows, relabels the column headers and rebuilds the caption that
 * export and printing share.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using FenraTo.MISReportProxy;
using AppControls;
using System.ComponentModel;
using TalteTra;


namespace FenraTo.MISReports
{
    public partial class ExchOurComparision : BaseControl, IBaseControl
    {
        #region Services
        /// <summary>
        /// Only released in Dispose here; the Excel export creates and uses its own local add-on
        /// client instead.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// A new client is assigned for every request, so Dispose can abort and unhook only the
        /// most recent one. Each completion handler detaches itself through this field, so the
        /// field must still hold the client that raised the event.
        /// </summary>
        MISReportProxy.MISReportsServiceClient Proxy = null;
        #endregion

        #region Global Variables
        /// <summary>
        /// Selected codes recorded by TextLoadDetails whenever a lookup is filled or its popup
        /// closes.
        /// </summary>
        private string tcZoneDetails, tcRegionDetails, tcBranchDetails;
        /// <summary>
        /// Replaced on every GridColumnGenerator call; Dispose clears the columns and data of the
        /// grid it last generated.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        #endregion

        #region Lists
        /// <summary>
        /// Full master list from the initial-details call. The NSelect sort handler writes NSelect
        /// on every item and rebinds the list, which selects or clears the whole list in one click.
        /// </summary>
        List<Model.GetZonalMaster> _ZonalMaster = null;
        List<Model.GetRegionMaster> _Regioncode = null;
        List<Model.GetBranchMaster> _Branchcode = null;
        List<Model.GetFirmMaster> _FirmMaster = null;
        List<Model.tblld> _OptionType = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Container returned by the initial-details call. Slots 0, 2, 3, 4 and 5 are read as the
        /// branch, region, zone, firm and compare-type lists.
        /// </summary>
        List<Model.ListContainer> mList = null;
        /// <summary>
        /// Container returned by the comparison call: slot 0 holds the grid rows and slot 1 holds
        /// the labels used to build the column headers.
        /// </summary>
        List<Model.ListContainer> lstContainer = null;
        List<Model.modExchOurComparision> _modExchOurComparision = null;
        List<Model.tblld> _tblld = null;     
        #endregion

        #region Properties
        /// <summary>
        /// Current compare type text. It decides which grid and which column set are used, so it
        /// must be set before GridColumnGenerator, HeaderInitailize or the export run. It starts as
        /// "Daily Comparision" and is then updated from the combo.
        /// </summary>
        string OptionType = string.Empty;
        /// <summary>
        /// Pipe-separated column definitions passed to SearchBox.Generate. The nth entry of each
        /// string describes the same column, so the strings have to stay aligned position by
        /// position.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        /// <summary>
        /// Value the next NSelect header click writes into every zone item. It flips after each
        /// click. Ticking the zone box sets it to false and unticking sets it to true, so the first
        /// click after unticking selects every zone.
        /// </summary>
        bool SortingZoneFlag = false;
        bool SortingRegionFlag = false;
        bool SortingBranchFlag = false;
        /// <summary>
        /// Suffixes appended to each label from the report result to form the three headers of a
        /// column group.
        /// </summary>
        string Our = string.Empty;
        string Exch = string.Empty;
        string Per = string.Empty;
        #endregion

        #region EventHandling

        public ExchOurComparision()
        {
            InitializeComponent();
            // CRUDD is registered as the action control before LoadData binds its callbacks.
            _CurrActionControl = CRUDD;
            LoadData();
        }

        #endregion

        #region Private functions
        /// <summary>
        /// Order matters here: toolbar callbacks first, then the shortcut help list, then
        /// FillDetails. FillDetails sets the dates and starts the fetch that fills the lookups.
        /// </summary>
        private void LoadData()
        {
            CrudCall();
            AllowMultipleInstance = false;
            RolesFlipInitalized();
            FillDetails();
        }

        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }

        private void ShortCutBind()
        {
            // Each entry holds the action name, its key combination and a description. InfoClick
            // makes this list visible.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        private void FillDetails()
        {
            // Zone, region and branch lookups start disabled and the compare type starts enabled;
            // the firm lookup follows AppResources.LDDalvezo.
            EnableControls(false);
            DefaultValue();
            // Gives GridColumnGenerator a known type before the compare-type combo has any items.
            OptionType = "Daily Comparision";
            Proxy = ServiceFactory.CreateMISReportsClient();
            // The handler is attached just before the async call and removed again in the
            // completion handler, so each call raises it once.
            Proxy.getExchCompInitialDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getExchCompInitialDetailsCompletedEventArgs>(Proxy_getExchCompInitialDetailsCompleted);
            Proxy.getExchCompInitialDetailsAsync(null);
        }

        /// <summary>
        /// Rebuilds the columns of the grid that matches OptionType from parallel pipe-separated
        /// strings. The strings list header text, field name, visibility, width, data type and
        /// summary flag for each column.
        /// </summary>
        private void GridColumnGenerator()
        {
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            grdColumnGenerate = new SearchBox();
            grdExchOurComp.Columns.Clear();
            // The "% Increase - Decrease" set has 54 columns on grdlytPerIncDec: the date, 15
            // groups of own turnover, exchange turnover and percentage, then the other and total
            // turnovers, each followed by a percentage.
            if (OptionType.Equals("% Increase - Decrease"))
            {
                lcFieldHeader = "Tran. Date|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(0)|Percentage|Turnover(E)|Percentage|Total Turnover(O)|Percentage|Total Turnover(E)|Percentage";
                lnColumnWidth = "80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|80|115|80|115|80|115|80";
                lcDataType = "C|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N4|N2|N4|N2|N4|N2|N4";
                lcFieldName = "DateofTran|ExchOurTurn1|ExchTurn1|ExchOurPer1|ExchOurTurn2|ExchTurn2|ExchOurPer2|ExchOurTurn3|ExchTurn3|ExchOurPer3|ExchOurTurn4|ExchTurn4|ExchOurPer4|ExchOurTurn5|ExchTurn5|ExchOurPer5|ExchOurTurn6|ExchTurn6|ExchOurPer6|ExchOurTurn7|ExchTurn7|ExchOurPer7|ExchOurTurn8|ExchTurn8|ExchOurPer8|ExchOurTurn9|ExchTurn9|ExchOurPer9|ExchOurTurn10|ExchTurn10|ExchOurPer10|ExchOurTurn11|ExchTurn11|ExchOurPer11|ExchOurTurn12|ExchTurn12|ExchOurPer12|ExchOurTurn13|ExchTurn13|ExchOurPer13|ExchOurTurn14|ExchTurn14|ExchOurPer14|ExchOurTurn15|ExchTurn15|ExchOurPer15|ExchOurTurnOth|ourExchPerOth|ExchTurnOth|ExOthPerCent|ExchOurTurnTot|OurExpercent|ExchTurnTot|ExchPerTot";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
                // The date column is the only one without a summary.
                lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdlytPerIncDec, "");
            }
            else if (OptionType.Equals("Daily Comparision") || OptionType.Equals("Monthly Comparision"))
            {
                // Daily and monthly share a 51-column set on grdExchOurComp: the date, 15 groups
                // of three, then four turnover columns and a total percentage. An OptionType that
                // matches neither branch leaves the grid with no columns.
                lcFieldHeader = "Tran. Date|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(O)|Turnover(E)|Percentage|Turnover(0)|Turnover(E)|Total Turnover(O)|Total Turnover(E)|Total % age";
                lnColumnWidth = "80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|80|115|115|115|115|80";
                lcDataType = "C|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N2|N2|N4";
                lcFieldName = "DateofTran|ExchOurTurn1|ExchTurn1|ExchOurPer1|ExchOurTurn2|ExchTurn2|ExchOurPer2|ExchOurTurn3|ExchTurn3|ExchOurPer3|ExchOurTurn4|ExchTurn4|ExchOurPer4|ExchOurTurn5|ExchTurn5|ExchOurPer5|ExchOurTurn6|ExchTurn6|ExchOurPer6|ExchOurTurn7|ExchTurn7|ExchOurPer7|ExchOurTurn8|ExchTurn8|ExchOurPer8|ExchOurTurn9|ExchTurn9|ExchOurPer9|ExchOurTurn10|ExchTurn10|ExchOurPer10|ExchOurTurn11|ExchTurn11|ExchOurPer11|ExchOurTurn12|ExchTurn12|ExchOurPer12|ExchOurTurn13|ExchTurn13|ExchOurPer13|ExchOurTurn14|ExchTurn14|ExchOurPer14|ExchOurTurn15|ExchTurn15|ExchOurPer15|ExchOurTurnOth|ExchTurnOth|ExchOurTurnTot|ExchTurnTot|TotPer";
                lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdExchOurComp, "");
            }
        }

        private void DefaultValue()
        {
            // ParseExact throws a FormatException when the company dates are not exactly in
            // dd/MM/yyyy form, so construction stops at this point.
            ddpdtStart.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            ddpdtEndTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));        
        }

        /// <summary>
        /// Controls that are in the disabled state at start-up. The value for leFirm is set twice
        /// and the second assignment wins, so the firm lookup is enabled exactly when
        /// AppResources.LDDalvezo is false.
        /// </summary>
        private void EnableControls(bool TrueFalse)
        {
            leBranch.IsEnabled = TrueFalse;
            leZone.IsEnabled = TrueFalse;
            leRegion.IsEnabled = TrueFalse;
            cboCompareType.IsEnabled = !TrueFalse;
            leFirm.IsEnabled = !TrueFalse;
            leFirm.IsEnabled = !AppResources.LDDalvezo;
        }

        /// <summary>
        /// Maps a lookup name to the Helper call that reads that lookup's selected codes. Names not
        /// listed leave every field unchanged.
        /// </summary>
        private void TextLoadDetails(string OptionFor)
        {
            switch (OptionFor)
            {
                case "ZonalMaster":
                    tcZoneDetails = Helper.ZoneCode(leZone);
                    break;
                case "RegionMaster":
                    tcRegionDetails = Helper.RegionCode(leRegion);
                    break;
                case "BranchMaster":
                    tcBranchDetails = Helper.BranchCode(leBranch);
                    break;
            }
        }

        /// <summary>
        /// Renames the numbered column groups with the labels returned by the report. Label i fills
        /// columns 3i+1, 3i+2 and 3i+3 with the suffixes Our, Exch and Pie %. The local OptionType
        /// parameter hides the field of the same name.
        /// </summary>
        private void HeaderInitailize(string OptionType, List<Model.tblld> _tblld)
        {
            Our = ": Our";
            Exch = ": Exch";
            Per = ": Pie %";
            if (OptionType.Equals("Daily Comparision") || OptionType.Equals("Monthly Comparision"))
            {
                if (_tblld.Count > 0)
                {
                    int iIdx = 0;
                    for (int i = 0; i < _tblld.Count; i++)
                    {
                        iIdx++;
                        // Worked example on the 51-column grid: label i starts at column 3i+1, and
                        // the guard allows starts below 49. That means starts 1, 4 … 46, so at
                        // most 16 labels are applied and any further labels are skipped.
                        if (iIdx < grdExchOurComp.Columns.Count - 2)
                        {
                            grdExchOurComp.Columns[iIdx].Header = _tblld[i].Str1 + Our;iIdx++;
                            grdExchOurComp.Columns[iIdx].Header = _tblld[i].Str1 + Exch; iIdx++;
                            grdExchOurComp.Columns[iIdx].Header = _tblld[i].Str1 + Per;                       
                        }
                    }
                }
            }
            else
            {
                if (_tblld.Count > 0)
                {
                    int iIdx = 0;
                    // The last label is never used in this layout, because the loop stops one
                    // short of the list's end.
                    for (int i = 0; i < _tblld.Count - 1; i++)
                    {
                        iIdx++;                         
                        grdlytPerIncDec.Columns[iIdx].Header = _tblld[i].Str1 + Our;iIdx++;
                        grdlytPerIncDec.Columns[iIdx].Header = _tblld[i].Str1 + Exch; iIdx++;
                        // The percentage grid has columns 0 to 53. Label 17 writes columns 52 and
                        // 53, and iIdx then reaches 54, so the loop stops before indexing past the
                        // last column.
                        if (iIdx == 54) { break; }
                        grdlytPerIncDec.Columns[iIdx].Header = _tblld[i].Str1 + Per;                                  
                    }
                }
            }
        }

        private void CrudCall()
        {
            // Each callback runs its handler and then returns true to CRUDD.
            CRUDD.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            CRUDD.ExportToExcelFunc = delegate
            {
                ExcelClick();
                return true;
            };
            CRUDD.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
        }

        #endregion

        #region Events

        private void InfoClick()
        {
            // Shows the shortcut list built by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        private void ExcelClick()
        {
            FenraTo.AddonProxy.AddonServiceClient mServiceController = null;
            mServiceController = ServiceFactory.CreateAddonServiceClient();
            // Records the export in the add-on service's option history. No completion handler is
            // attached to this call.
            mServiceController.OptionHistoryAsync("MISReports", "Exchange-Our Comparision", 1349, null);
            this.Cursor = System.Windows.Input.Cursors.Wait;
            // The caption is rebuilt here, so the export reflects the filter controls as they are
            // now, even if they changed after the last refresh.
            GenReportHed();
            // Fields and colours pair by position: ExchTurnTot with Cyan, ExchPerTot with Pink and
            // TotPer with Peach.
            lcFieldname = "ExchTurnTot|ExchPerTot|TotPer";
            lcColorStyle = "Cyan|Pink|Peach";
            // Exports the percentage grid for "% Increase - Decrease" and the comparison grid for
            // every other type.
            string Result = ExportToExcel.ExportDataGrid((OptionType.Equals("% Increase - Decrease")) ? grdlytPerIncDec : grdExchOurComp, "ExchComp.xml", "ExchComp", this.sRepHdr, CurrentCompany.Telnofen, this.lcFieldname, this.lcColorStyle, AppResources.XLVersion, 0, leFirm);
            // A non-empty result string from the export is shown to the user as a message.
            if (!string.IsNullOrWhiteSpace(Result))
                MessageHelper.Show(Result, "Excel", leFirm);
            this.Cursor = System.Windows.Input.Cursors.Arrow;
        }

        /// <summary>
        /// Builds the request from the current filters and starts it without blocking the screen.
        /// The compare type must have a selected item at this point, because it is cast directly.
        /// With no firm selected, a message is shown and nothing is sent.
        /// </summary>
        private void RefreshClick()
        {
            // tnInclstkprice is always sent as 1, and the data session as 0.
            int tnEntiredate, tnInclstkprice = 1;
            // Each checkbox becomes a 1/0 flag. An indeterminate (null) checkbox gives 0, because
            // IsChecked.Equals(true) is false for null.
            if (chkEntireDate.IsChecked.Equals(true)) { tnEntiredate = 1; } else { tnEntiredate = 0; }
            short tnAngleselection, tnDataSession = 0;
            tnAngleselection = ((Model.tblld)cboCompareType.SelectedItem).NINT16;

            int tnEntirebranch, tnEntireZone, tnEntireregion;
            if (chkBranch.IsChecked.Equals(true)) { tnEntirebranch = 1; } else { tnEntirebranch = 0; }
            if (chkZone.IsChecked.Equals(true)) { tnEntireZone = 1; } else { tnEntireZone = 0; }
            if (chkRegion.IsChecked.Equals(true)) { tnEntireregion = 1; } else { tnEntireregion = 0; }

            Model.ExchOurComparisionParam _ExchourComparision = new Model.ExchOurComparisionParam();
            _ExchourComparision.tnEntiredate = tnEntiredate;
            _ExchourComparision.tdStartdate = ddpdtStart.DateTime;
            _ExchourComparision.tdEnddate = ddpdtEndTo.DateTime;
            _ExchourComparision.tnAngleselection = tnAngleselection;
            _ExchourComparision.tnDatasessionid = 0;
            _ExchourComparision.tcBackend = "Oracle";
            _ExchourComparision.tcMainstring = string.Empty;
            _ExchourComparision.tcSubstring = string.Empty;
            // The request fields above are only local, so returning here starts no request and
            // leaves the loading state as it was.
            if (leFirm.SelectedItem == null) { MessageHelper.Show("Firm not Selected"); return; }
            _ExchourComparision.tcFirmFilter = ((Model.GetFirmMaster)leFirm.SelectedItem).CUSERFIRMCODE;
            _ExchourComparision.tcProductFilter = string.Empty;
            _ExchourComparision.tnInclstkprice = tnInclstkprice;
            _ExchourComparision.tnEntirebranch = tnEntirebranch;
            // Each filter is empty when its "entire" box is ticked, otherwise it takes the
            // lookup's display text.
            _ExchourComparision.tcBranchfilter = (chkBranch.IsChecked.Equals(true)) ? string.Empty : leBranch.Text;
            _ExchourComparision.tnEntireZone = tnEntireZone; 
            _ExchourComparision.tcZonefilter = (chkZone.IsChecked.Equals(true)) ? string.Empty : leZone.Text;
            _ExchourComparision.tnEntireregion = tnEntireregion; 
            _ExchourComparision.tcRegionfilter = (chkRegion.IsChecked.Equals(true)) ? string.Empty : leRegion.Text;
            _ExchourComparision.tcOptionType = ((Model.tblld)cboCompareType.SelectedItem).Str1;
            // Set here so the completion handler binds and labels the layout for this request's
            // type.
            OptionType = ((Model.tblld)cboCompareType.SelectedItem).Str1;

            // The loader and timer stay on until Proxy_getExchourCompareCompleted turns them off.
            IsLoading = true;
            myFlipper.StartTimer();
            Proxy = ServiceFactory.CreateMISReportsClient();
            Proxy.getExchourCompareCompleted += new EventHandler<FenraTo.MISReportProxy.getExchourCompareCompletedEventArgs>(Proxy_getExchourCompareCompleted);
            Proxy.getExchourCompareAsync(_ExchourComparision, null);
        }

        #endregion

        #region KeyEvents
        /// <summary>
        /// Switches layouts for the newly chosen type and rebuilds its columns. SelectedItem is
        /// cast directly, so the combo must already hold items when this handler runs.
        /// </summary>
        private void cboCompareType_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            OptionType = ((Model.tblld)cboCompareType.SelectedItem).Str1;
            // Clears both grids, because rows fetched for the previous type no longer match the
            // new column set.
            grdlytPerIncDec.ItemsSource = grdExchOurComp.ItemsSource = null;
            if (OptionType.Equals("% Increase - Decrease"))
            {
                lytExchOutComp.Visibility = System.Windows.Visibility.Hidden;
                lytPerIncDec.Visibility = System.Windows.Visibility.Visible;
            }
            else if (OptionType.Equals("Daily Comparision") || OptionType.Equals("Monthly Comparision"))
            {
                lytExchOutComp.Visibility = System.Windows.Visibility.Visible;
                lytPerIncDec.Visibility = System.Windows.Visibility.Hidden;
            }
            GridColumnGenerator();
        }

        /// <summary>
        /// Only the Space key is acted on. Other keys are left to the control, and the event is
        /// never marked handled here.
        /// </summary>
        void ComboBoxKeyEvent(object sender, System.Windows.Input.KeyEventArgs e)
        {
           Control _ObjectValue = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (_ObjectValue is ComboBoxEdit)
                {
                    ComboBoxEdit cmb = (ComboBoxEdit)_ObjectValue;
                    if (cmb.IsPopupOpen)
                        cmb.ClosePopup();
                    else
                        cmb.ShowPopup();
                }
                if (_ObjectValue is LookUpEditBase)
                {
                    LookUpEditBase lv = (LookUpEditBase)_ObjectValue;
                    if (lv.IsPopupOpen)
                        lv.ShowPopup();
                    else
                        lv.ClosePopup();
                }
            }
        }
        #endregion

        #region CheckBoxEvents
        private void chkZone_Checked(object sender, System.Windows.RoutedEventArgs e)
        { leZone.IsEnabled = false; SortingZoneFlag = false; }

        private void chkZone_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        { leZone.IsEnabled = true; SortingZoneFlag = true; }

        /// <summary>
        /// Uses the NSelect column header as a select-all toggle for the zone list.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var grid = (DevExpress.Xpf.Grid.GridControl)sender;
            // Acts only when the first sorted column is NSelect; sorting on any other column is
            // left alone.
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
            {
                List<Model.GetZonalMaster> _itemsSource = (List<Model.GetZonalMaster>)leZone.ItemsSource;
                // Runs only after the zone master list has loaded and the bound list has at least
                // one item.
                if (_ZonalMaster != null && _itemsSource.Count > 0)
                {
                    _ZonalMaster.ForEach(x => x.NSelect = SortingZoneFlag);
                    leZone.ItemsSource = _ZonalMaster;
                    // With every zone selected, the box shows "(All Selected)"; when all are
                    // cleared it shows nothing.
                    if (SortingZoneFlag) { leZone.Text = "(All Selected)"; }
                    else { leZone.Text = ""; }
                    SortingZoneFlag = (!SortingZoneFlag);
                }
            }
        }
        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Records the chosen zone codes after the popup closes, or warns when no zone list is
            // bound.
            if (leZone.ItemsSource != null)
                TextLoadDetails("ZonalMaster");
            else
                MessageHelper.Show("Zonal Master Details not Selected");
        }

        private void chkRegion_Checked(object sender, System.Windows.RoutedEventArgs e)
        { leRegion.IsEnabled = false; SortingRegionFlag = false; }

        private void chkRegion_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        { leRegion.IsEnabled = true; SortingRegionFlag = true; }

        /// <summary>
        /// Same select-all toggle as the zone handler, applied to the region list and its flag.
        /// </summary>
        private void PART_GridControl_StartSorting_Region(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var grid = (DevExpress.Xpf.Grid.GridControl)sender;
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
            {
                List<Model.GetRegionMaster> _itemsSource = (List<Model.GetRegionMaster>)leRegion.ItemsSource;
                if (_Regioncode != null && _itemsSource.Count > 0)
                {
                    _Regioncode.ForEach(x => x.NSelect = SortingRegionFlag);
                    leRegion.ItemsSource = _Regioncode;
                    if (SortingRegionFlag) { leRegion.Text = "(All Selected)"; }
                    else { leRegion.Text = ""; }
                    SortingRegionFlag = (!SortingRegionFlag);
                }
            }
        }

        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leRegion.ItemsSource != null)
                TextLoadDetails("RegionMaster");
            else
                MessageHelper.Show("Region Master Details not Selected");
        }

        private void leRegion_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Down arrow opens the popup and is marked handled, so it goes no further.
            if (e.Key == Key.Down){ leRegion.ShowPopup(); e.Handled = true; }
        }

        private void chkBranch_Checked(object sender, System.Windows.RoutedEventArgs e)
        { leBranch.IsEnabled = false; SortingBranchFlag = false; }

        private void chkBranch_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        { leBranch.IsEnabled = true; SortingBranchFlag = true; }

        /// <summary>
        /// Same select-all toggle as the zone handler, applied to the branch list and its flag.
        /// </summary>
        private void PART_GridControl_StartSorting_Branch(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var grid = (DevExpress.Xpf.Grid.GridControl)sender;
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
            {
                List<Model.GetBranchMaster> _itemsSource = (List<Model.GetBranchMaster>)leBranch.ItemsSource;
                if (_Branchcode != null && _itemsSource.Count > 0)
                {
                    _Branchcode.ForEach(x => x.NSelect = SortingBranchFlag);
                    leBranch.ItemsSource = _Branchcode;
                    if (SortingBranchFlag) { leBranch.Text = "(All Selected)"; }
                    else { leBranch.Text = ""; }
                    SortingBranchFlag = (!SortingBranchFlag);
                }
            }
        }

        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leRegion.ItemsSource != null)
                TextLoadDetails("BranchMaster");
            else
                MessageHelper.Show("Branch Master Details not Selected");
        }

        private void leBranch_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Down){ leBranch.ShowPopup(); e.Handled = true; }
        }

        private void chkEntireDate_Checked(object sender, System.Windows.RoutedEventArgs e)
        { ddpdtStart.IsEnabled = ddpdtEndTo.IsEnabled = false; }

        private void chkEntireDate_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        { ddpdtStart.IsEnabled = ddpdtEndTo.IsEnabled = true; }

        #endregion

        #region Completed
        /// <summary>
        /// Fills every filter lookup from the initial-details reply and picks the defaults.
        /// </summary>
        void Proxy_getExchCompInitialDetailsCompleted(object sender, FenraTo.MISReportProxy.getExchCompInitialDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            Proxy.getExchCompInitialDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchCompInitialDetailsCompletedEventArgs>(Proxy_getExchCompInitialDetailsCompleted);
            mList = null;
            // Continues only when ErrorHandle accepts the error state and the result decompresses
            // into mList; otherwise every lookup is left without items.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                #region Branch
                _Branchcode = DeCompressor.Execute<List<Model.GetBranchMaster>>(mList[0].ListItem, "");
                if (_Branchcode.Count > 0)
                {
                    // Every branch starts selected; regions and zones below follow the same rule.
                    foreach (Model.GetBranchMaster d in _Branchcode) { d.NSelect = true; }
                }
                leBranch.ItemsSource = _Branchcode;
                TextLoadDetails("BranchMaster");
                #endregion

                #region Region
                _Regioncode = DeCompressor.Execute<List<Model.GetRegionMaster>>(mList[2].ListItem, "");
                if (_Regioncode.Count > 0)
                {
                    foreach (Model.GetRegionMaster d in _Regioncode) { d.NSelect = true; }
                }
                leRegion.ItemsSource = _Regioncode;
                TextLoadDetails("RegionMaster");
                #endregion

                #region Zone
                _ZonalMaster = DeCompressor.Execute<List<Model.GetZonalMaster>>(mList[3].ListItem, "");
                if (_ZonalMaster.Count > 0)
                {
                    foreach (Model.GetZonalMaster d in _ZonalMaster) { d.NSelect = true; }
                }
                leZone.ItemsSource = _ZonalMaster;
                TextLoadDetails("ZonalMaster");
                #endregion


                _FirmMaster = DeCompressor.Execute<List<Model.GetFirmMaster>>(mList[4].ListItem, "");
                leFirm.ItemsSource = _FirmMaster;
                leFirm.ValueMember = "CUSERFIRMCODE";
                leFirm.DisplayMember = "CFIRMNAME";
                // Selects the firm whose code matches the current company. If several match, the
                // last one wins. If none match, no firm is selected and Refresh stops with "Firm
                // not Selected".
                for (int i = 0; i <= _FirmMaster.Count - 1; i++)
                {
                    if (_FirmMaster[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        leFirm.SelectedIndex = i;
                }
                _OptionType = DeCompressor.Execute<List<Model.tblld>>(mList[5].ListItem, "");
                cboCompareType.ItemsSource = _OptionType;
                cboCompareType.DisplayMember = "Str1";                //Text
                cboCompareType.ValueMember = "NINT16";
                // Makes the first compare type the default selection.
                cboCompareType.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Binds the comparison rows to the grid that matches OptionType and relabels its headers.
        /// </summary>
        void Proxy_getExchourCompareCompleted(object sender, FenraTo.MISReportProxy.getExchourCompareCompletedEventArgs e)
        {
            Proxy.getExchourCompareCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchourCompareCompletedEventArgs>(Proxy_getExchourCompareCompleted);
            IsLoading = false;
            myFlipper.StopTimer();
            lstContainer = new List<Model.ListContainer>();
            _modExchOurComparision = new List<Model.modExchOurComparision>();
            _tblld = new List<Model.tblld>();
            // Both grids are emptied first, so a failed call leaves no stale rows behind.
            grdExchOurComp.ItemsSource = null;
            grdlytPerIncDec.ItemsSource = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstContainer, true, "", ""))
            {
                _modExchOurComparision = DeCompressor.Execute<List<Model.modExchOurComparision>>(lstContainer[0].ListItem, "");
                _tblld = DeCompressor.Execute<List<Model.tblld>>(lstContainer[1].ListItem, "");
                // Monthly results relabel column 0 as "Month" at width 65. Daily results restore
                // "Tran. Date" at width 80, because the same grid serves both types.
                if (OptionType.Equals("Monthly Comparision")) { grdExchOurComp.Columns[0].Width = new DevExpress.Xpf.Grid.GridColumnWidth(65); grdExchOurComp.Columns[0].Header = "Month"; }
                if (OptionType.Equals("Daily Comparision")) { grdExchOurComp.Columns[0].Width = new DevExpress.Xpf.Grid.GridColumnWidth(80); grdExchOurComp.Columns[0].Header = "Tran. Date"; }
                // Headers are applied only after the columns exist, since HeaderInitailize indexes
                // into them.
                HeaderInitailize(OptionType, _tblld);
                if (OptionType.Equals("Daily Comparision") || OptionType.Equals("Monthly Comparision"))
                {
                    grdExchOurComp.ItemsSource = _modExchOurComparision;
                    GenReportHed();
                }
                else
                {
                    grdlytPerIncDec.ItemsSource = _modExchOurComparision;
                    GenReportHed();
                }
            }
        }

        /// <summary>
        /// Builds the caption used for both print and export. When a box is unticked, zone, region
        /// and branch use the lookup text.
        /// </summary>
        private void GenReportHed()
        {
            // Worked example: with the zone box ticked and the region box unticked, the middle
            // reads "ZONE: All Zone , REGION: " followed by the region lookup text. Dates appear
            // as dd/MM/yyyy only when the entire-date box is explicitly false; otherwise " Entire
            // Date " is used.
            sRepHdr = "Exchange - Our Comparision Details for the Financial Year : " + CurrentCompany.FinancialYear + "|" +
            "ZONE: " + ((chkZone.IsChecked == true) ? "All Zone" : leZone.Text) + " , " +
            "REGION: " + ((chkRegion.IsChecked == true) ? "All Region" : leRegion.Text) + "|" +
            "BRANCH: " + ((chkBranch.IsChecked == true) ? "All Branch" : leBranch.Text) + ", " +
            ((chkEntireDate.IsChecked == false) ? "Start Date " + ddpdtStart.DateTime.ToString("dd/MM/yyyy") + " End Date " + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") : " Entire Date ") + " | " +
            "Firm: " + leFirm.Text + " , Option Type: " + cboCompareType.Text;
                  // Both views get the same caption, so either grid prints with it.
                  vwExchOurComp.CustomReportHeader = vwlytPerIncDec.CustomReportHeader = sRepHdr;
        }
        #endregion
        public string GetTitle()
        {
            return "Exchange - Our Comparision";
        }

        public Control DefaultFocusableControl
        {
            // The compare-type combo receives focus when the screen opens.
            get { return cboCompareType; }
        }

        #region Dispose
        /// <summary>
        /// Declared with new, so it runs only when called through this class's type and not through
        /// a BaseControl reference.
        /// </summary>
        public new void Dispose()
        {
            if (Proxy != null)
            {
                // Aborts any outstanding call before removing both completion handlers from that
                // client.
                Proxy.Abort();
                Proxy.getExchCompInitialDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchCompInitialDetailsCompletedEventArgs>(Proxy_getExchCompInitialDetailsCompleted);
                Proxy.getExchourCompareCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchourCompareCompletedEventArgs>(Proxy_getExchourCompareCompleted);
                Proxy = null;
            }
            if (mOptionHistory != null) { mOptionHistory.Abort(); mOptionHistory = null; }
            // Removes the control event handlers before the controls themselves are released
            // below.
            cboCompareType.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cboCompareType_SelectedIndexChanged);
            leZone.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            leRegion.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            leBranch.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            leFirm.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            leZone.PopupClosed -= new ClosePopupEventHandler(cbcZone_PopupClosed);
            cboCompareType.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            chkZone.Checked -= chkZone_Checked;
            chkZone.Unchecked -= chkZone_Unchecked;
            chkRegion.Checked -= chkRegion_Checked;
            chkRegion.Unchecked -= chkRegion_Unchecked;
            leRegion.KeyUp -= leRegion_KeyUp;
            leRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
            chkBranch.Checked -= chkBranch_Checked;
            chkBranch.Unchecked -= chkBranch_Unchecked;
            leBranch.KeyUp -= leBranch_KeyUp;
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            chkEntireDate.Checked -= chkEntireDate_Checked;
            chkEntireDate.Unchecked -= chkEntireDate_Unchecked;
            // Each list is emptied before its field is nulled, so a control still bound to the
            // same instance sees it empty.
            if (_ZonalMaster != null) { _ZonalMaster.Clear(); } _ZonalMaster = null;
            if (_Regioncode != null) { _Regioncode.Clear(); } _Regioncode = null;
            if (_Branchcode != null) { _Branchcode.Clear(); } _Branchcode = null;
            if (_FirmMaster != null) { _FirmMaster.Clear(); } _FirmMaster = null;
            if (_OptionType != null) { _OptionType.Clear(); } _OptionType = null;
            if (lstShortcutInfo != null) { lstShortcutInfo.Clear(); } lstShortcutInfo = null;
            if (mList != null) { mList.Clear(); } mList = null;
            if (lstContainer != null) { lstContainer.Clear(); } lstContainer = null;
            if (_modExchOurComparision != null) { _modExchOurComparision.Clear(); } _modExchOurComparision = null;
            if (_tblld != null) { _tblld.Clear(); } _tblld = null;
            // After this point, any method that reads OptionType or the other strings would fail,
            // so nothing may call back into the screen once Dispose has run.
            tcZoneDetails = tcRegionDetails = tcBranchDetails = OptionType = lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = sRepHdr = lcFieldname = lcColorStyle = Our = Exch = Per = null;
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;
            if (lytPerIncDec != null) { lytPerIncDec.DataContext = null; }
            if (lytDate != null) { lytDate.DataContext = null; }
            // Layout groups lose their children and headers before being released.
            lytExchOutComp.Children.Clear();
            lytExchOutComp.Header = null;
            lytExchOutComp = null;
            lytPerIncDec.Children.Clear();
            lytPerIncDec.Header = null;
            lytPerIncDec = null;
            lytOption.Children.Clear();
            lytOption.Header = null;
            lytOption = null;
            myControl.Children.Clear();
            myControl.Header = null;
            myControl = null;
            lytDate.Children.Clear();
            lytDate.Header = null;
            lytDate = null;
            FirmLayout.Children.Clear();
            FirmLayout.Header = null;
            FirmLayout = null;
            lytZone.Children.Clear();
            lytZone.Header = null;
            lytZone = null;
            lytGrpRegion.Children.Clear();
            lytGrpRegion.Header = null;
            lytGrpRegion = null;
            lyoutgrp.Children.Clear();
            lyoutgrp.Header = null;
            lyoutgrp = null;
            lytGrpSelection.Children.Clear();
            lytGrpSelection.Header = null;
            lytGrpSelection = null;
            lytGrpMain.Children.Clear();
            lytGrpMain.Header = null;
            lytGrpMain = null;
            lblFirm.Label = null;
            lblFirm.Content = null;
            lblFirm = null;
            lblCompType.Label = null;
            lblCompType.Content = null;
            lblCompType = null;
            lbldtfrom.Label = null;
            lbldtfrom.Content = null;
            lbldtfrom = null;
            lbldtTo.Label = null;
            lbldtTo.Content = null;
            lbldtTo = null;
            lblRegion.Label = null;
            lblRegion.Content = null;
            lblRegion = null;
            lblBranch.Label = null;
            lblBranch.Content = null;
            lblBranch = null;
            lblZone.Label = null;
            lblZone.Content = null;
            lblZone = null;
            // Each grid drops its summaries, data and columns before its field is nulled.
            if (grdlytPerIncDec != null)
            {
                grdlytPerIncDec.DataContext = null;
                grdlytPerIncDec.TotalSummary.Clear();
                grdlytPerIncDec.GroupSummary.Clear();
                grdlytPerIncDec.ItemsSource = null;
                grdlytPerIncDec.Columns.Clear();
            }
            vwlytPerIncDec = null;
            grdlytPerIncDec = null;
            if (grdExchOurComp != null)
            {
                grdExchOurComp.DataContext = null;
                grdExchOurComp.TotalSummary.Clear();
                grdExchOurComp.GroupSummary.Clear();
                grdExchOurComp.ItemsSource = null;
                grdExchOurComp.Columns.Clear();
            }
            vwExchOurComp = null;
            grdlytPerIncDec = null;
            if (cboCompareType != null)
            {
                cboCompareType.ItemTemplate = null;
                cboCompareType.StyleSettings = null;
                cboCompareType.DataContext = null;
                cboCompareType.ItemsSource = null;
                cboCompareType.DisplayMember = null;
                cboCompareType.ValueMember = null;

            }
            cboCompareType = null;
            // A lookup is unbound only when its popup grid exists; the field is nulled either way.
            if (leFirm != null && leFirm.GetGridControl() != null)
            {
                leFirm.ItemsSource = null;
                leFirm.PopupContentTemplate = null;
                leFirm.DisplayMember = null;
                leFirm.ValueMember = null;
                leFirm.GetGridControl().Columns.Clear();
            }
            leFirm = null;
            if (leBranch != null && leBranch.GetGridControl() != null)
            {
                leBranch.ItemsSource = null;
                leBranch.PopupContentTemplate = null;
                leBranch.DisplayMember = null;
                leBranch.ValueMember = null;
                leBranch.GetGridControl().Columns.Clear();
            }
            leBranch = null;
            if (leRegion != null && leRegion.GetGridControl() != null)
            {
                leRegion.ItemsSource = null;
                leRegion.PopupContentTemplate = null;
                leRegion.DisplayMember = null;
                leRegion.ValueMember = null;
                leRegion.GetGridControl().Columns.Clear();
            }
            leRegion = null;
            if (leZone != null && leZone.GetGridControl() != null)
            {
                leZone.ItemsSource = null;
                leZone.PopupContentTemplate = null;
                leZone.DisplayMember = null;
                leZone.ValueMember = null;
                leZone.GetGridControl().Columns.Clear();
            }
            leZone = null;
            ddpdtStart = ddpdtEndTo = null;
            chkEntireDate = null;
            chkBranch = null;
            chkRegion = null;
            chkZone = null;
            CRUDD = null;
            myFlipper = null;
            // The root layout goes last, after all the named children have been released.
            layoutRoot.DataContext = null;
            layoutRoot.Children.Clear();
            layoutRoot = null;
        }
        #endregion
    }
}
