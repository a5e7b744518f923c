/*
 * Shows a grid of client rows fetched from the MIS reports service, filtered by branch, region and
 * zone. The constructor wires the toolbar callbacks, fills the shortcut-key grid, starts the
 * criteria request and builds the grid columns. When the criteria arrive, the handler fills three
 * multi-select combos with every item marked as selected. The checkbox and popup-close handlers
 * keep each combo's NSelect flags and display text in step, and Refresh_Click validates that text
 * and sends it as the filter. Excel_Click logs the action to the add-on service and exports the
 * loaded grid, and Dispose aborts both clients and releases the handlers and control references.
 */
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Model;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for CliNonUsingSw.xaml
    /// </summary>
    public partial class CliNonUsingSw : BaseControl, IBaseControl
    {
        /// <summary>
        /// Shared by the criteria request and each report request. Refresh_Click replaces it with a
        /// new client every time, and the report completion handler compares against this reference
        /// to tell the latest request from older ones.
        /// </summary>
        private MISReportsServiceClient mClient = null;
        /// <summary>
        /// Created on each export to log the Excel action; afterwards only its completion handler
        /// and Dispose touch it.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Filled from the criteria response. Each item's NSelect flag records whether it is ticked
        /// in its combo, and the same holds for the region and zone lists below.
        /// </summary>
        private List<GetBranchMaster> lstBranch = null;
        private List<GetRegionMaster> lstRegion = null;
        private List<GetZonalMaster> lstZone = null;
        /// <summary>
        /// Rows of the last successful report, bound as the grid's ItemsSource.
        /// </summary>
        private List<LienFundSC> lstClientDetails = null;
        //For Shortcut Key
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Criteria response: index 0 holds branches, index 1 regions and index 2 zones.
        /// </summary>
        private List<ListContainer> lstCont = null;
        /// <summary>
        /// Report title set by GenReportHed after rows load and passed to the Excel export, which
        /// then clears it.
        /// </summary>
        private string lcHeader = string.Empty;
        private string lcFileName = string.Empty;
        private string rslt = string.Empty;
        private string lcFileHeader = string.Empty;
        /// <summary>
        /// Pipe-delimited column specs built in GridColumnGenerator; this string and the four after
        /// it must list the same columns in the same order.
        /// </summary>
        private string lcFieldNames = string.Empty;
        private string lnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcVisible = string.Empty;
        private string lcColSumm = string.Empty;
        /// <summary>
        /// Filter texts sent to the report service: empty when the matching 'all' checkbox is
        /// checked, otherwise the combo's comma-separated codes.
        /// </summary>
        private string strBranch = string.Empty;
        private string strZone = string.Empty;
        private string strRegion = string.Empty;
        
        public CliNonUsingSw()
        {
            InitializeComponent();
            // Assigns the inherited _CurrActionControl to the same action control whose callbacks
            // ActionFunction sets next.
            _CurrActionControl = ActControl;
            ActionFunction();
            ShortCutBind();
            // Only starts the request; the combos are filled later by
            // mClient_getCriteriaDetailsCompleted.
            getCriteriaDetails();
            GridColumnGenerator();
            // Empty lists let the checkbox handlers' ForEach run before the criteria arrive; the
            // completion handler then swaps in the real lists.
            lstBranch = new List<GetBranchMaster>();
            lstRegion = new List<GetRegionMaster>();
            lstZone = new List<GetZonalMaster>();
        }

        private void ActionFunction()
        {
            // Binds the toolbar actions to this screen's handlers, and each handler returns true
            // to the caller.
            ActControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }

        private void ShortCutBind()
        {
            // The list exists only to feed FillGrid and is dropped straight after.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        private bool Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        private bool Refresh_Click()
        {
            strBranch = string.Empty;
            strZone = string.Empty;
            strRegion = string.Empty;
            // IsChecked is a nullable bool, and Convert.ToInt16 turns true into 1 and false or
            // null into 0. A checked box therefore sends flag 1 with an empty filter, while an
            // unchecked one sends flag 0 with the combo text, e.g. "B1,B2".
            if (Convert.ToInt16(chkBranch.IsChecked) == 1) strBranch = ""; else strBranch = cboBranch.Text;
            if (Convert.ToInt16(chkRegion.IsChecked) == 1) strRegion = ""; else strRegion = cboRegion.Text;
            if (Convert.ToInt16(chkZone.IsChecked) == 1) strZone = ""; else strZone = cboZone.Text;

            // Validation runs in branch, zone, region order and stops at the first combo whose
            // text is "(Not Selected)". A checked box leaves the text "(All Selected)", which
            // passes.
            if (cboBranch.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Branch", "", cboBranch);
            else if (cboZone.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Zone", "", cboZone);
            else if (cboRegion.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Region", "", cboRegion);
            else
            {
                this.IsLoading = true;
                // The grid is cleared before the request, so it stays empty if the request returns
                // no rows or fails.
                grConNonUsing.ItemsSource = null;
                // A fresh client for each refresh; the completion handler ignores any older client
                // still finishing.
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.getClientLevelnonusageCompleted += new EventHandler<getClientLevelnonusageCompletedEventArgs>(mClient_getClientLevelnonusageCompleted);
                 // Arguments go in branch, zone, region order, each as a flag followed by its
                 // filter text; the last null is the user state.
                 mClient.getClientLevelnonusageAsync(Convert.ToInt16(chkBranch.IsChecked), strBranch, Convert.ToInt16(chkZone.IsChecked), strZone, Convert.ToInt16(chkRegion.IsChecked), strRegion, null);
            }
            return true;
        }

        private bool Excel_Click()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // The text and number passed to OptionHistoryAsync identify the logged action. The
            // completion handler only unsubscribes, so the export goes ahead without waiting for
            // it.
            string qty = "Client Statistical Information - Client Using Client Level Software Details - Excel Click";
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Masters", qty, 1812, null);

            // The file name is the "NonUsingCli" prefix followed by today's date in the given
            // pattern.
            lcFileName = "NonUsingCli" + DateTime.Today.ToString("yyyyddMM");
            // CCLIENTNAME is one of the field names from GridColumnGenerator. lcHeader is whatever
            // GenReportHed last set, or null if an export has already run since the last load.
            rslt = TalteTra.ExportToExcel.ExportDataGrid(grConNonUsing, lcFileName, "NonUsingCli", lcHeader, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion, 0);
            // Because lcHeader is cleared here, a second export without a new load passes a null
            // header.
            lcFileName = null; lcHeader = null;

            // "Export Done" appears only when the export returns a non-empty string.
            if (!string.IsNullOrEmpty(rslt))
                AppControls.MessageHelper.Show("Export Done", "Success", cboBranch);
            rslt = null;
            return true;
        }

        /// <summary>
        /// Starts the criteria load and turns on the loading state; the result arrives in
        /// mClient_getCriteriaDetailsCompleted.
        /// </summary>
        public void getCriteriaDetails()
        {
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getCriteriaDetailsCompleted += new EventHandler<getCriteriaDetailsCompletedEventArgs>(mClient_getCriteriaDetailsCompleted);
            mClient.getCriteriaDetailsAsync(null);
        }

        //Grid Column Generator
        SearchBox grColumnGen = new SearchBox();
        /// <summary>
        /// Each of the six pipe-delimited strings lists the same columns in the same order, so
        /// entry k of every string describes one column. The first column is Client Code,
        /// CCLIENTCODE, width 80, type C, visible; the last is Total Trades, NTOTALRECORDS, width
        /// 100, type N, visible. Adding a column means appending an entry to all six strings.
        /// </summary>
        public void GridColumnGenerator()
        {
            grColumnGen = new SearchBox();
            // The pieces are joined with +=, and each piece's leading or trailing pipe is the
            // separator between them; dropping one would merge two entries.
            lcFileHeader = "Client Code|Client Name|Terminal Code|Branch Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
            lcFileHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|";
            lcFileHeader += "Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|";
            lcFileHeader += "Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Total Trades";

            lcFieldNames = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME";
            lcFieldNames += "|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|";
            lcFieldNames += "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|";
            lcFieldNames += "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTOTALRECORDS";

            lnWidth = "80|200|80|80|150|80|150|80|150";
            lnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

            // Total Trades is the only column typed N; all the others are C.
            lcDataType = "C|C|C|C|C|C|C|C|C";
            lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";

            // Only Client Code, Client Name, Branch Code and Total Trades are visible.
            lcVisible = "Y|Y|N|Y|N|N|N|N|N";
            lcVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";

            // No column is summarized.
            lcColSumm = "N|N|N|N|N|N|N|N|N";
            lcColSumm += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConNonUsing, "");
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Only detaches itself; the logging result is not inspected.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Detaches from the sending client first, so even stale clients stop calling back, and
        /// then drops results from any client other than the current mClient.
        /// </summary>
        void mClient_getClientLevelnonusageCompleted(object sender, getClientLevelnonusageCompletedEventArgs e)
        {
            ((MISReportsServiceClient)sender).getClientLevelnonusageCompleted -= new EventHandler<getClientLevelnonusageCompletedEventArgs>(mClient_getClientLevelnonusageCompleted);
            // Happens when Refresh was clicked again before an earlier request finished. The older
            // result is discarded, and IsLoading stays as the newer request set it.
            if (!ReferenceEquals(sender, mClient)) return;
            lstClientDetails = new List<LienFundSC>();
            this.IsLoading = false;
            // Rows are bound only if both the error check and the decompression succeed. Otherwise
            // the grid stays cleared and no 'no data' message is shown here.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<LienFundSC>>(e.Result, out lstClientDetails))
            {
                if (lstClientDetails != null)
                {
                    if (lstClientDetails.Count > 0)
                    {
                        grConNonUsing.ItemsSource = lstClientDetails;
                        // Collapses the filter group once rows are shown.
                        grpSelect.IsCollapsed = true;
                        // The header is set only after rows load, so Excel_Click exports the title
                        // of the latest successful load.
                        GenReportHed();
                    }
                    else
                        MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", cboBranch);
                }
                else
                    MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", cboBranch);
            }
        }

        private void GenReportHed()
        {
            // The title embeds the company's financial year and ends with a pipe; the same string
            // goes to both the grid view and the export.
            lcHeader = "Client Using Client Level Software Details For F.Y. " + CurrentCompany.FinancialYear + "|";
            grVwNonUsing.CustomReportHeader = lcHeader;
        }

        private void mClient_getCriteriaDetailsCompleted(object sender, getCriteriaDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            // Detaches through the mClient field rather than sender; the two are the same client
            // unless a refresh has replaced mClient in the meantime.
            mClient.getCriteriaDetailsCompleted -= new EventHandler<getCriteriaDetailsCompletedEventArgs>(mClient_getCriteriaDetailsCompleted);
            lstCont = new List<ListContainer>();
            // Expects the response to hold at least three containers in branch, region, zone
            // order; each container's ListItem is decompressed again into its own typed list.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstCont))
            {
                //Binding Branch
                lstBranch = DeCompressor.Execute<List<GetBranchMaster>>(lstCont[0].ListItem);
                lstRegion = DeCompressor.Execute<List<GetRegionMaster>>(lstCont[1].ListItem);
                lstZone = DeCompressor.Execute<List<GetZonalMaster>>(lstCont[2].ListItem);

                // Every item starts selected, matching the "(All Selected)" text set below.
                lstBranch.ForEach(x => x.NSelect = true);
                lstRegion.ForEach(x => x.NSelect = true);
                lstZone.ForEach(x => x.NSelect = true);

                cboBranch.ItemsSource = lstBranch;
                cboRegion.ItemsSource = lstRegion;
                cboZone.ItemsSource = lstZone;

                cboZone.Text = cboRegion.Text = cboBranch.Text = "(All Selected)";
                // Disabled combos match the all-selected state; unchecking a checkbox re-enables
                // its combo.
                cboZone.IsEnabled = cboRegion.IsEnabled = cboBranch.IsEnabled = false;
            }
        }

        /// <summary>
        /// Rewrites the branch combo text from the NSelect flags. All ticked gives "(All Selected)"
        /// and none gives "(Not Selected)"; otherwise the ticked codes are joined by commas, e.g.
        /// B1 and B3 ticked out of three gives "B1,B3". Refresh_Click later sends this text as the
        /// branch filter.
        /// </summary>
        private void cboBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // If the list is null, the text is left unchanged.
            if (lstBranch == null) return;
            List<GetBranchMaster> ld_Locations = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (ld_Locations != null && ld_Locations.Count > 0)
            {
                if (ld_Locations.Count.Equals(lstBranch.Count))
                {
                    cboBranch.Text = "(All Selected)";
                }
                else
                {
                    System.Text.StringBuilder strLoc = new System.Text.StringBuilder();
                    for (int i = 0; i < ld_Locations.Count; i++)
                    {
                        // The ternary leaves out the comma after the last code.
                        strLoc.Append(ld_Locations[i].BRANCHCODE + (i == ld_Locations.Count - 1 ? "" : ","));
                    }
                    cboBranch.Text = strLoc.ToString();
                    strLoc = null;

                }
            }
            else
            {
                cboBranch.Text = "(Not Selected)";
            }
            ld_Locations = null;
        }

        /// <summary>
        /// Same logic as the branch handler, using each region's CROCODE.
        /// </summary>
        private void cboRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lstRegion == null) return;
            List<GetRegionMaster> objTitle = lstRegion.Where(p => p.NSelect.Equals(true)).ToList();
            if (objTitle != null && objTitle.Count > 0)
            {
                if (objTitle.Count.Equals(lstRegion.Count))
                {
                    cboRegion.Text = "(All Selected)";
                }
                else
                {
                    System.Text.StringBuilder strLoc = new System.Text.StringBuilder();
                    for (int i = 0; i < objTitle.Count; i++)
                    {
                        strLoc.Append(objTitle[i].CROCODE + (i == objTitle.Count - 1 ? "" : ","));
                    }
                    cboRegion.Text = strLoc.ToString();
                    strLoc = null;

                }
            }
            else
            {
                cboRegion.Text = "(Not Selected)";
            }
            objTitle = null;
        }

        /// <summary>
        /// Same logic as the branch handler, using each zone's CZOCODE.
        /// </summary>
        private void cboZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lstZone == null) return;
            List<GetZonalMaster> objDepartment = lstZone.Where(p => p.NSelect.Equals(true)).ToList();
            if (objDepartment != null && objDepartment.Count > 0)
            {
                if (objDepartment.Count.Equals(lstZone.Count))
                {
                    cboZone.Text = "(All Selected)";
                }
                else
                {
                    System.Text.StringBuilder strLoc = new System.Text.StringBuilder();
                    for (int i = 0; i < objDepartment.Count; i++)
                    {
                        strLoc.Append(objDepartment[i].CZOCODE + (i == objDepartment.Count - 1 ? "" : ","));
                    }
                    cboZone.Text = strLoc.ToString();
                    strLoc = null;

                }
            }
            else
            {
                cboZone.Text = "(Not Selected)";
            }
            objDepartment = null;

        }

        /// <summary>
        /// Checking 'all' ticks every zone and locks the combo, so the zone filter goes out empty
        /// with flag 1.
        /// </summary>
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            lstZone.ForEach(x => x.NSelect = true);
            cboZone.Text = "(All Selected)";
            cboZone.IsEnabled = false;
        }

        /// <summary>
        /// Unchecking clears every zone, so the user must tick at least one before Refresh_Click
        /// accepts the zone filter.
        /// </summary>
        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            lstZone.ForEach(x => x.NSelect = false);
            cboZone.Text = "(Not Selected)";
            cboZone.IsEnabled = true;
        }

        /// <summary>
        /// Same as the zone handler, applied to regions.
        /// </summary>
        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            lstRegion.ForEach(x => x.NSelect = true);
            cboRegion.Text = "(All Selected)";
            cboRegion.IsEnabled = false;
        }

        /// <summary>
        /// Clears every region; Refresh_Click rejects the request until at least one is ticked
        /// again.
        /// </summary>
        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            lstRegion.ForEach(x => x.NSelect = false);
            cboRegion.Text = "(Not Selected)";
            cboRegion.IsEnabled = true;
        }

        /// <summary>
        /// Same as the zone handler, applied to branches.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = true);
            cboBranch.Text = "(All Selected)";
            cboBranch.IsEnabled = false;
        }

        /// <summary>
        /// Clears every branch; Refresh_Click rejects the request until at least one is ticked
        /// again.
        /// </summary>
        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = false);
            cboBranch.Text = "(Not Selected)";
            cboBranch.IsEnabled = true;
        }

        #region[BaseControl Implementation]
        /// <summary>
        /// Title this control reports through its base-control contract.
        /// </summary>
        public string GetTitle()
        {
            return "Client Non-Using Client Level Software";
        }
        #endregion

        /// <summary>
        /// The branch combo receives the initial focus.
        /// </summary>
        public Control DefaultFocusableControl { get { return cboBranch; } }
        /// <summary>
        /// Aborts both clients before detaching their handlers, then releases the lists, strings,
        /// event hooks and control references.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                // Both handlers are detached because mClient may be in the middle of either a
                // criteria request or a report request.
                mClient.getCriteriaDetailsCompleted -= new EventHandler<getCriteriaDetailsCompletedEventArgs>(mClient_getCriteriaDetailsCompleted);
                mClient.getClientLevelnonusageCompleted -= new EventHandler<getClientLevelnonusageCompletedEventArgs>(mClient_getClientLevelnonusageCompleted);
                mClient = null;
            }
           
            cboBranch.ItemsSource = null;
            cboZone.ItemsSource = null;
            cboRegion.ItemsSource = null;
            lstBranch = null; lstZone = null; lstRegion = null;
            lstClientDetails = null;
            lstShortcutInfo = null;
            lstCont = null;
            lcHeader = null; lcFileName = null; rslt = null; lcFileHeader = null; lcFieldNames = null;
            lnWidth = null; lcDataType = null; lcVisible = null; lcColSumm = null;
            strBranch = null; strZone = null; strRegion = null;
           
            // Events are detached while the controls are still referenced; nulling the fields
            // first would make these lines throw.
            cboBranch.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboBranch_PopupClosed);
            cboRegion.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboRegion_PopupClosed);
            cboZone.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboZone_PopupClosed);

            chkZone.Checked -= new System.Windows.RoutedEventHandler(chkZone_Checked);
            chkZone.Unchecked -= new System.Windows.RoutedEventHandler(chkZone_Unchecked);
            chkRegion.Checked -= new System.Windows.RoutedEventHandler(chkRegion_Checked);
            chkRegion.Unchecked -= new System.Windows.RoutedEventHandler(chkRegion_Unchecked);
            chkBranch.Checked -= new System.Windows.RoutedEventHandler(chkBranch_Checked);
            chkBranch.Unchecked -= new System.Windows.RoutedEventHandler(chkBranch_Unchecked);

            // Nulling the named controls and the DataContext drops this control's references to
            // them; the control cannot be used after this.
            grColumnGen = null;
            MainLayout = null;
            grpSelect = null;
            chkBranch = null;
            lblbranch = null;
            cboBranch = null;
            chkZone = null;
            lblzone = null;
            cboZone = null;
            chkRegion = null;
            lblregion = null;
            cboRegion = null;
            ActControl = null;
            _CurrActionControl = null;
            grConNonUsing = null;
            grVwNonUsing = null;
            this.DataContext = null;
        }
    }
}
