/*
 * A brokerage query screen whose layout and print logging change with the option-type string given
 * to the constructor. The constructor builds the tab header, the navigation, the grid columns and,
 * unless zoomed, the selection details. The "entire" check boxes for exchange, book type, firm,
 * product, zone, region and branch enable or disable their pickers and set matching flags. Zone,
 * region and branch pickers cascade through DataSelection helpers using the cached master lists.
 * Refresh sets exchange-column visibility from the report level and then loads the grid through
 * OptionSelect, while Print logs the action and opens a modal print window.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Model;
using AppControls;
using System.Windows;
using DevExpress.Xpf.Grid;
using System.Data;
using System.Windows.Controls;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Docking;
using System.Diagnostics;
using DevExpress.Utils;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Popups;
using System.Windows.Forms;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using System.Reflection;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;

namespace FenraTo.QueryData.BrokerageDetails
{
    public partial class ClientWiseBrokerage : BaseControl, IBaseControl
    {
        #region <---- Variable's ---->

        /// <summary>
        /// Cached master lists that the cascading zone/region/branch and exchange/book-type
        /// handlers filter. They start null, and the exchange handler checks _BookType before using
        /// it.
        /// </summary>
        List<Booktype> _BookType = null;
        private List<GetRegionMaster> _Regioncode = null;
        private List<GetBranchMaster> _Branchcode = null;
        List<GetZonalMaster> _ZonalMaster = null;
        List<GetProductMaster> _prodMaster = null;
        List<getExchangemaster> _ExchangMaster = null;  

        LDSearchWindow gcUds = new LDSearchWindow();
        private bool _Shift = false;
        private LayoutSC lcLayout = new LayoutSC();
        string lcReportNo = string.Empty;

        string lcCodeHeading = string.Empty;
        string lcNameHeading = string.Empty;

        int lnEntireZone = 0;
        int lnEntireRegion = 0;
        int lnEntireBranch = 0;
        int tnEntireExchange = 0;
        int tnEntireproduct = 0;

        string OptionType = string.Empty;

        string lcZoneFilter = string.Empty;
        string lcRegionFilter = string.Empty;
        string lcBranchFilter = string.Empty;
        string lcExchangeFilter = string.Empty;
        string lcFirmFilter = string.Empty;
        string lcProductFilter = string.Empty;
        string lcBooktypeFilter = string.Empty;

        string tcSubString = string.Empty;
        string tcTransactiontype = string.Empty;
        string tcMainString = string.Empty;
        string lcReportSelect = string.Empty;

        int tnDatasessionid = 0;
        int tnIgnorefirmnumber = 0;
        int tnStartsettlement = 0;
        int tnEndSettlement = 0;

        int tnEntirebooktype = 1;
        int tnAngleselection = 0;
        public string lcIudsstring = string.Empty;

        /// <summary>
        /// Selection flags: each is false while its "entire" box is checked and true while a
        /// specific selection is in force; FirmFlag starts true, so a single firm is assumed until
        /// chkFirm is checked.
        /// </summary>
        bool chkExchFlag = false;
        bool chkBookFlag = false;
        bool chkProdFlag = false;
        bool chkRegionFlag = false;
        bool chkZoneFlag = false;
        bool chkBranchFlag = false;
        bool FirmFlag = true;

        string lcMainHeading = string.Empty;
        string tcDbfalias = string.Empty;
        string tnReportOutput = string.Empty;
        string lcUdsSelection = string.Empty;
        string ctxtRangeCodeFrom = string.Empty;
        string ctxtRangeCodeTo = string.Empty;

        /// <summary>
        /// Service client fields; neither is assigned by the code shown here.
        /// </summary>
        QuanevoDataServiceClient loWebSrv = null;
        MyServiceClient loRptBrokSrv = null;

        /// <summary>
        /// Set from the constructor's lZoom argument; when true the constructor skips FillDetails.
        /// </summary>
        bool lZoomClick = false;
        #endregion

        string strSubBrokCode = string.Empty;
        string strSubBrokName = string.Empty;
        int intReportLevel = 0;

        BaseDXWindow ClientBrokPrintFile = null;
        private string strReoprtHeader = string.Empty;
        ClientWiseBrokerage objClBrok = null;
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Public export-status object created with the control, so callers can read it without a
        /// null check.
        /// </summary>
        public DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();

        public ClientWiseBrokerage(String pOptionType, bool lZoom = false)
        {
            try
            {
                // Called with the raw option type before InitializeComponent, so it runs before
                // any XAML-defined element exists.
                GetTabHeader(pOptionType);
                InitializeComponent();

                // Makes the basic button bar the control that receives the screen's actions.
                _CurrActionControl = BtnBasic;
                lZoomClick = lZoom;
                OptionType = pOptionType;
                CrudNavigation();
                GridColumnGenerator();
                // In zoom mode FillDetails is skipped, so whatever it would load is not loaded
                // here.
                if (!lZoom)
                {
                    FillDetails();
                }                
                ShortCutBind();

                // Only the refund zoom variant shows the sub-broker details group; every other
                // option type leaves it as the XAML defines it.
                if (pOptionType == "RefundBrokZoom")
                {
                    lgSubBrokerDetails.Visibility = System.Windows.Visibility.Visible;
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged and swallowed, so a failure part-way leaves the control
                // constructed with the later steps not run.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region <--- Events --->

        #region <--- Common Events --->

        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // An empty zone makes the dependent region and branch meaningless, so both are
                // cleared and focus returns to the zone picker before any cascade runs.
                if (cbcZone.Text == "")
                {
                    MessageHelper.Show("Please Select Zone", "Message", cbcZone);
                    leRegion.Text = "";
                    leBranch.Text = "";
                    cbcZone.Focus();
                }
                else
                {
                    DataSelection.cbcZone_PopupClosed(sender, e, leRegion, leBranch, cbcZone);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            // A new add-on client is created on each print click; the history call below is
            // asynchronous and is not awaited.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // The numeric id sent with each message is the digits at the end of the option type,
            // e.g. "BrokerageD340" logs id 340. An option type not listed, such as
            // "RefundBrokZoom", logs nothing but still opens the print window.
            switch (OptionType)
            {
                case "BrokerageD340":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Client Wise Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 340);
                    break;
                case "BrokerageD339":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Scrip Wise Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 339);
                    break;
                case "BrokerageD341":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Terminal Wise Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 341);
                    break;
                case "BrokerageD343":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Settlement Wise Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 343);
                    break;
                case "BrokerageD346":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Daily Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 346);
                    break;
                case "SubBrokerW1284":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - Level Wise Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 1284);
                    break;
                case "SubBrokerW939":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - Refund Brokerage - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 939);
                    break;
                case "SubBrokerW1542":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - RM/Dealer Performance Report - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 1542);
                    break;
                case "PersonalAd2588":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "PersonalAddonII - RM/Dealer Performance Report - Print Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 2588);
                    break;
            }
            // A fresh print window is built on each click, and the existing biClientBrok element
            // becomes its content.
            ClientBrokPrintFile = new BaseDXWindow();
            ClientBrokPrintFile.Title = this.Title + " Print Window";
            ClientBrokPrintFile.Content = biClientBrok;
            ClientBrokPrintFile._CurrActionControl = navCrudOK;
            // The OK button runs OkClick and always reports success by returning true.
            navCrudOK.OkFunc = () => { OkClick(); return true; };
            radUds.Checked += new RoutedEventHandler(radUds_Checked);
            FillPrintOption();
            // ShowDialog blocks until the print window is closed.
            ClientBrokPrintFile.ShowDialog();
        }


        #endregion

        #region <----Inter Linked Event's ---->

        #region <--- ZONE REGION BRANCH --->

        /// <summary>
        /// IsChecked is a nullable bool, so an indeterminate state matches neither branch and
        /// changes nothing.
        /// </summary>
        private void chkEntireExch_Checked(object sender, RoutedEventArgs e)
        {
            // With every exchange chosen, the exchange, book type and settlement pickers are
            // disabled, and book type is forced to "entire" and made read-only.
            if (chkEntireExch.IsChecked == true)
            {
                cbcExchange.IsEnabled = false;
                cbcBookType.IsEnabled = false;
                chkEntireBookType.IsChecked = true;
                chkEntireBookType.IsReadOnly = true;
                spnSettlement.IsEnabled = false;
                spnSettlementTo.IsEnabled = false;
                chkExchFlag = false;
            }
            else if (chkEntireExch.IsChecked == false)
            {
                // Book type and settlement return to editable, but cbcBookType itself stays
                // disabled until chkEntireBookType is unchecked.
                cbcExchange.IsEnabled = true;
                chkEntireBookType.IsReadOnly = false;
                spnSettlement.IsEnabled = true;
                spnSettlementTo.IsEnabled = true;
                chkExchFlag = true;
            }
        }

        private void chkEntireBookType_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Only the checked state is handled here; unchecking goes through
                // chkEntireBookType_Unchecked.
                if (chkEntireBookType.IsChecked == true)
                {
                    cbcBookType.IsEnabled = false;
                    chkBookFlag = false;
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            // Checking selects every firm in the disabled picker; unchecking resets the picker
            // text to the current company's firm number.
            if (chkFirm.IsChecked == true)
            {
                cbcFirm.IsEnabled = false;
                FirmFlag = false;                
                cbcFirm.SelectAllItems();
            }
            else if (chkFirm.IsChecked == false)
            {
                cbcFirm.IsEnabled = true;
                FirmFlag = true;
                cbcFirm.Text = CurrentCompany.Firmnumber.ToString();
            }
        }

        private void chkEntireBookType_Unchecked(object sender, RoutedEventArgs e)
        {
            // While entire exchange is checked, book type is immediately forced back to checked,
            // so the book type picker cannot be enabled without a specific exchange.
            if (chkEntireExch.IsChecked == true)
            {
                chkEntireBookType.IsEnabled = true;
                chkEntireBookType.IsChecked = true;
            }
            else
            {
                cbcBookType.IsEnabled = true;
            }
            chkBookFlag = true;
        }

        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            // Checking resets the product picker to its first item before disabling it.
            if (chkProduct.IsChecked == true)
            {
                cbcProdCat.IsEnabled = false;
                cbcProdCat.SelectedIndex = 0;
                chkProdFlag = false;
            }
            else if (chkProduct.IsChecked == false)
            {
                cbcProdCat.IsEnabled = true;
                chkProdFlag = true;
            }
        }

        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            if (chkBranch.IsChecked == true)
            {
                leBranch.IsEnabled = false;
                chkBranchFlag = false;
            }
            else if (chkBranch.IsChecked == false)
            {
                leBranch.IsEnabled = true;
                chkBranchFlag = true;
            }
        }

        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            if (chkZone.IsChecked == true)
            {
                cbcZone.SelectAllItems();
                cbcZone.IsEnabled = false;
                chkZoneFlag = false;
            }
            else if (chkZone.IsChecked == false)
            {
                cbcZone.IsEnabled = true;
                chkZoneFlag = true;
            }
        }

        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            // Checking entire region disables the region picker and rebuilds the branch list from
            // every region currently in its items source.
            try
            {
                leRegion.IsEnabled = false;
                chkRegionFlag = false;
                var n = leRegion.ItemsSource;
                
                if (!string.IsNullOrWhiteSpace(n.ToString()))
                {
                    var _brns = new List<GetBranchMaster>();
                    // Each region is deselected and its branches with a matching RECORDCODE are
                    // appended. The branch source and text are reassigned on every pass, so after
                    // the loop the list holds the branches of all regions. For example, regions
                    // with 2 and 1 branches give 3 branches, and the text is the first branch of
                    // the first region.
                    foreach (var branch in n as IEnumerable<GetRegionMaster>)
                    {
                        branch.NSelect = false;
                        _brns.AddRange(_Branchcode.Where(w => w.RECORDCODE == branch.RECORDCODE).ToList());
                        leBranch.ItemsSource = _brns;
                        leBranch.Text = _brns.Count == 0 ? "" : _brns.FirstOrDefault().BRANCHCODE;
                    }
                    _brns = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unchecking only re-enables the region picker; the branch list built while checked is
            // left in place.
            leRegion.IsEnabled = true;            
            chkRegionFlag = true;
        }

        #endregion

        #region ---- Search Events ----

        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Passes all three master lists so the helper can narrow regions by zone and
                // branches by region.
                DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // After a region choice, the branch picker is narrowed from the full branch list.
                DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                DataSelection.leBranchPopupClosed(leBranch, leRegion, _Branchcode);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Filtering is skipped while the book type list is still null.
                if (_BookType != null)
                    DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _BookType);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        #endregion

        #endregion

        #region <--- Grid Events ---->

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                // For these option types, report level 0 hides the CexchLevel column and level 1
                // shows it; any other level leaves visibility unchanged.
                if (!OptionType.Equals("BrokerageD343") && !OptionType.Equals("SubBrokerW939") && !OptionType.Equals("SubBrokerW1542") && !OptionType.Equals("RefundBrokZoom"))
                {
                    if (cbcReportLevel.SelectedIndex == 0)
                    {
                        grConClientBrokData.Columns["CexchLevel"].Visible = false;
                    }

                    else if (cbcReportLevel.SelectedIndex == 1)
                    {
                        grConClientBrokData.Columns["CexchLevel"].Visible = true;
                    }
                }

                // The sub-broker and refund variants use the cExchCode column for the same level
                // rule. BrokerageD343 matches neither block, so its exchange column visibility is
                // never touched here.
                if (OptionType.Equals("SubBrokerW939") || OptionType.Equals("SubBrokerW1542") || OptionType.Equals("RefundBrokZoom"))
                {
                    if (cbcReportLevel.SelectedIndex == 0)
                    {

                        grConClientBrokData.Columns["cExchCode"].Visible = false;
                    }

                    else if (cbcReportLevel.SelectedIndex == 1)
                    {
                        grConClientBrokData.Columns["cExchCode"].Visible = true;
                    }
                }

                // The grid is loaded only after column visibility is set, through OptionSelect
                // with the "Screen" output and an empty second argument.
                OptionSelect("Screen","");
            }
            catch(Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion        

        #endregion
    }
}
