/*
 * Chooses the sort key for report requests and handles two UI events of the cross-month comparison
 * screen. SelectSorting maps the current report option, the selected sort column index and the
 * ascending check box onto the tnReportOutput string that later goes into report requests.
 * Changing the output type switches the copies spinner and file-name editing on or off.
 * Double-clicking a row of the ClientBrok2924 report opens a second CrossMonthCompare in a new tab
 * and requests its rows asynchronously. The completion handler runs on the opening form and fills
 * the zoomed form's grid through the shared _frmZoom field.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

using FenraTo.MISReportProxy;

using AppControls;
using Model;
using DevExpress.Xpf.Printing;
using FenraTo.Common;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrintingLinks;
using System.Globalization;
using DevExpress.Xpf.Charts;
using DevExpress.XtraCharts;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {

        #region Sorting Logic

        /// <summary>
        /// Sets tnReportOutput from OptionType, cbcData.SelectedIndex and chkAscending, and never
        /// reads the current value. If the ascending box is ticked, the key is used as it is. If
        /// the box is false or null, "desc" is appended, so ClientName becomes ClientNamedesc. An
        /// option type with no case, or an index with no branch, leaves tnReportOutput at whatever
        /// it held before.
        /// </summary>
        public void SelectSorting()
        {
            // Each case group has its own column order, so the same index can mean different keys.
            // For example, index 1 gives GrossPurch in the shared group but CashPurch in the group
            // that starts with ClientBrok915.
            switch (OptionType)
            {
                // For these options only index 0 is handled. Each such case sorts on its single
                // code or name column.
                case "BranchHOBr1122":
                case "BranchHOBr1004":
                    // In these nested ifs each else binds to the nearest if. The first else
                    // therefore chooses descending order, and any later "else if" tests the next
                    // cbcData index.
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "BranchName"; else tnReportOutput = "BranchNamedesc";
                    break;
                case "DealerBrok1371":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "DealerCode"; else tnReportOutput = "DealerCodedesc";
                    break;
                case "RegionalBr1324":
                case "RegionalBr1326":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "RoCode"; else tnReportOutput = "RoCodedesc";
                    break;
                case "zonebrok1344":
                case "zonebrok1346":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "ZoCode"; else tnReportOutput = "ZoCodedesc";
                    break;
                case "famcomp1378":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "FamilyCode"; else tnReportOutput = "FamilyCodedesc";
                    break;
                case "Introducer1988":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "IntroCode"; else tnReportOutput = "IntroCodedesc";
                    break;
                case "Teambrok1992":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "TeamCode"; else tnReportOutput = "TeamCodedesc";
                    break;
                case "Teambroke1990":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "TeamCode"; else tnReportOutput = "TeamCodedesc";
                    break;
                case "ClientBrok1706":
                    // These two options also set a fixed output file name before the sort key is
                    // chosen. This happens whatever sort index is selected.
                    ctxtFilename.Text = "INSTTURN";
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    else if (cbcData.SelectedIndex == 1) if (chkAscending.IsChecked == true) tnReportOutput = "NameWise"; else tnReportOutput = "NameWisedesc";
                    break;
                case "ClientBrok1120":
                    ctxtFilename.Text = "CLCRDET";
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    else if (cbcData.SelectedIndex == 1) if (chkAscending.IsChecked == true) tnReportOutput = "NameWise"; else tnReportOutput = "NameWisedesc";
                    break;
                case "ClientBrok1274":

                    // Same as the codes above, except that index 1 sorts by ClientName rather than
                    // NameWise.
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    else if (cbcData.SelectedIndex == 1) if (chkAscending.IsChecked == true) tnReportOutput = "ClientName"; else tnReportOutput = "ClientNamedesc";
                    break;
                case "PersonalAd2565":
                    if (cbcData.SelectedIndex == 0) if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    else if (cbcData.SelectedIndex == 1) if (chkAscending.IsChecked == true) tnReportOutput = "ClientName"; else tnReportOutput = "ClientNamedesc";
                    break;
                // A large shared group in which most options use one column list. Index 0 is a
                // name column chosen per option, and indexes 1 to 6 are GrossPurch, GrossSales,
                // NetValue, TotalVol, Brokerage and CodeWise. FirmBroker555 and FirmBroker557 use
                // their own lists.
                case "ClientBrok913":
                case "MISReports547":
                case "BranchHOBr927":
                case "famcomp991":
                case "RegionalBr1320":
                case "zonebrok1332":
                case "DealerBrok1369":
                case "Teambrok1990":
                case "Introducer1407":
                case "Teambrok1412":
                case "ClientBrok1646":
                case "BranchHOBr929":
                case "Introducer1986":
                case "FirmBroker555":
                case "FirmBroker557":
                case "MISReports1002":
                case "famcomp993":
                    // Index 0 picks the name or date column for each option and falls back to
                    // ClientName. For example, famcomp991 ascending gives FamilyName, and
                    // MISReports547 descending gives ClientNamedesc.
                    if (cbcData.SelectedIndex == 0)
                    {
                        if (OptionType == "zonebrok1332") if (chkAscending.IsChecked == true) tnReportOutput = "ZoName"; else tnReportOutput = "ZoNamedesc";
                        else if (OptionType == "RegionalBr1320") if (chkAscending.IsChecked == true) tnReportOutput = "RoName"; else tnReportOutput = "RoNamedesc";
                        else if (OptionType == "ClientBrok1646") if (chkAscending.IsChecked == true) tnReportOutput = "AccountName"; else tnReportOutput = "AccountNamedesc";
                        else if (OptionType == "BranchHOBr929" || OptionType == "BranchHOBr927")
                            if (chkAscending.IsChecked == true) tnReportOutput = "BranchName";
                            else tnReportOutput = "BranchNamedesc";
                        else if (OptionType == "zonebrok1342") if (chkAscending.IsChecked == true) tnReportOutput = "ZonalName"; else tnReportOutput = "ZonalNamedesc";
                        else if (OptionType == "Introducer1986") if (chkAscending.IsChecked == true) tnReportOutput = "IntroducerName"; else tnReportOutput = "IntroducerNamedesc";
                        else if (OptionType == "FirmBroker555") if (chkAscending.IsChecked == true) tnReportOutput = "Datewise"; else tnReportOutput = "Datewisedesc";
                        else if (OptionType == "famcomp991") if (chkAscending.IsChecked == true) tnReportOutput = "FamilyName"; else tnReportOutput = "FamilyNamedesc";
                        else if (OptionType == "famcomp993") if (chkAscending.IsChecked == true) tnReportOutput = "FamilyName"; else tnReportOutput = "FamilyNamedesc";
                        else if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "Datewise"; else tnReportOutput = "Datewisedesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "ClientName"; else tnReportOutput = "ClientNamedesc";
                    }
                    else if (cbcData.SelectedIndex == 1)
                    {
                        // From here on, FirmBroker555 and FirmBroker557 are tested first at each
                        // index because their columns differ from the common list.
                        if (OptionType == "FirmBroker555") if (chkAscending.IsChecked == true) tnReportOutput = "GrossTurnover"; else tnReportOutput = "GrossTurnoverdesc";
                        else if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "ClientName"; else tnReportOutput = "ClientNamedesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "GrossPurch"; else tnReportOutput = "GrossPurchdesc";
                    }
                    else if (cbcData.SelectedIndex == 2)
                    {
                        if (OptionType == "FirmBroker555") if (chkAscending.IsChecked == true) tnReportOutput = "NetTurnover"; else tnReportOutput = "NetTurnoverdesc";
                        else if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "GrossPurchase"; else tnReportOutput = "GrossPurchasedesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "GrossSales"; else tnReportOutput = "GrossSalesdesc";
                    }
                    else if (cbcData.SelectedIndex == 3)
                    {
                        if (OptionType == "FirmBroker555") if (chkAscending.IsChecked == true) tnReportOutput = "Brokerage"; else tnReportOutput = "Brokeragedesc";
                        else if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "GrossSales"; else tnReportOutput = "GrossSalesdesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "NetValue"; else tnReportOutput = "NetValuedesc";
                    }
                    else if (cbcData.SelectedIndex == 4)
                    {
                        if (OptionType == "FirmBroker555") if (chkAscending.IsChecked == true) tnReportOutput = "Yieldwise"; else tnReportOutput = "Yieldwisedesc";
                        else if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "NetValuation"; else tnReportOutput = "NetValuationdesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "TotalVol"; else tnReportOutput = "TotalVoldesc";
                    }
                    else if (cbcData.SelectedIndex == 5)
                    {
                        // FirmBroker555 has no column at index 5, so at this index it gets the
                        // common Brokerage key.
                        if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "TotalVolume"; else tnReportOutput = "TotalVolumedesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "Brokerage"; else tnReportOutput = "Brokeragedesc";
                    }
                    else if (cbcData.SelectedIndex == 6)
                    {
                        // Introducer1986 sorts by introducer code here instead of the client
                        // CodeWise key.
                        if (OptionType == "Introducer1986") if (chkAscending.IsChecked == true) tnReportOutput = "IntroCodeWise"; else tnReportOutput = "IntroCodeWisedesc";
                        else if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "Brokerage"; else tnReportOutput = "Brokeragedesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    }
                    else if (cbcData.SelectedIndex == 7)
                    {
                        // Only FirmBroker557 sets a key at index 7. Its key uses a lowercase "w"
                        // (Codewise), unlike CodeWise in the other branches.
                        if (OptionType == "FirmBroker557") if (chkAscending.IsChecked == true) tnReportOutput = "Codewise"; else tnReportOutput = "Codewisedesc";
                    }
                    break;
                // This group splits figures into cash and derivative segments. Index 0 is a name
                // or date column, indexes 1 to 10 are cash and derivative purchase, sales, total
                // and brokerage columns, then totals, and index 11 is CodeWise.
                case "ClientBrok915":
                case "RegionalBr1322":
                case "FirmBroker922":
                case "zonebrok1342":
                    // RegionalBr1322, zonebrok1342 and FirmBroker922 each get their own index 0
                    // column, and ClientBrok915 falls back to ClientName.
                    if (cbcData.SelectedIndex == 0)
                    {
                        if (OptionType == "RegionalBr1322") if (chkAscending.IsChecked == true) tnReportOutput = "RegionName"; else tnReportOutput = "RegionNamedesc";
                        else if (OptionType == "zonebrok1342") if (chkAscending.IsChecked == true) tnReportOutput = "ZonalName"; else tnReportOutput = "ZonalNamedesc";
                        else if (OptionType == "FirmBroker922") if (chkAscending.IsChecked == true) tnReportOutput = "Datewise"; else tnReportOutput = "Datewisedesc";
                        else if (chkAscending.IsChecked == true) tnReportOutput = "ClientName"; else tnReportOutput = "ClientNamedesc";

                    }
                    else if (cbcData.SelectedIndex == 1)
                    {
                        // Indexes 1 to 11 use the same key for every option in this group.
                        if (chkAscending.IsChecked == true) tnReportOutput = "CashPurch"; else tnReportOutput = "CashPurchdesc";
                    }
                    else if (cbcData.SelectedIndex == 2)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "CashSales"; else tnReportOutput = "CashSalesdesc";
                    }
                    else if (cbcData.SelectedIndex == 3)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "CashTotal"; else tnReportOutput = "CashTotaldesc";
                    }
                    else if (cbcData.SelectedIndex == 4)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "CashBrok"; else tnReportOutput = "CashBrokdesc";
                    }
                    else if (cbcData.SelectedIndex == 5)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "DerPurch"; else tnReportOutput = "DerPurchdesc";
                    }
                    else if (cbcData.SelectedIndex == 6)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "DerSales"; else tnReportOutput = "DerSalesdesc";
                    }
                    else if (cbcData.SelectedIndex == 7)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "DerTotal"; else tnReportOutput = "DerTotaldesc";
                    }
                    else if (cbcData.SelectedIndex == 8)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "DerBrok"; else tnReportOutput = "DerBrokdesc";
                    }
                    else if (cbcData.SelectedIndex == 9)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "TotalTurn"; else tnReportOutput = "TotalTurndesc";
                    }
                    else if (cbcData.SelectedIndex == 10)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "TotalBrok"; else tnReportOutput = "TotalBrokdesc";
                    }
                    else if (cbcData.SelectedIndex == 11)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    }

                    break;
                // These options share one list: client name, jobbing, delivery, futures, options,
                // total volume and code. The index maps straight to the key.
                case "ClientTurn580":
                case "ClientTurn582":
                case "ClientTurn1654":
                case "FamilyWise377":
                case "SubGroupWi930":
                    if (cbcData.SelectedIndex == 0)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "ClientName"; else tnReportOutput = "ClientNamedesc";
                    }
                    else if (cbcData.SelectedIndex == 1)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "Jobbing"; else tnReportOutput = "Jobbingdesc";
                    }
                    else if (cbcData.SelectedIndex == 2)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "Delivery"; else tnReportOutput = "Deliverydesc";
                    }
                    else if (cbcData.SelectedIndex == 3)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "Futures"; else tnReportOutput = "Futuresdesc";
                    }
                    else if (cbcData.SelectedIndex == 4)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "Options"; else tnReportOutput = "Optionsdesc";
                    }
                    else if (cbcData.SelectedIndex == 5)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "TotalVolume"; else tnReportOutput = "TotalVolumedesc";
                    }
                    else if (cbcData.SelectedIndex == 6)
                    {
                        if (chkAscending.IsChecked == true) tnReportOutput = "CodeWise"; else tnReportOutput = "CodeWisedesc";
                    }
                    break;
            }
        }
        #endregion
        #region Event Handling
        /// <summary>
        /// To Handle Output Type Change
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Only output indexes 0 to 3 change the controls. Any other index leaves the
                // copies and file-name controls as they are.
                if (cboOutPut.SelectedIndex == 0 || cboOutPut.SelectedIndex == 1 || cboOutPut.SelectedIndex == 2 || cboOutPut.SelectedIndex == 3)
                {
                    // Index 1 is the only output type that turns on the number of copies and lets
                    // the user edit the file name. Indexes 0, 2 and 3 turn them off and make the
                    // name read-only.
                    if(cboOutPut.SelectedIndex == 1)
                    {
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsReadOnly = false;
                    }
                    else
                    {
                        lblNoOfCopies.IsEnabled = false;
                        spnCopies.IsEnabled = false;
                        ctxtFilename.IsReadOnly = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception while switching controls is shown to the user and not rethrown.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Opens a zoomed copy of this screen for the ClientBrok2924 report and starts its data
        /// request. For any other OptionType, a double-click does nothing.
        /// </summary>
        private void grConCrossMonth_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (OptionType == "ClientBrok2924")
            {
                // Builds a pipe-separated string of 19 fields in a fixed order: report level,
                // exchange flag and exchange, book-type flag and type, settlement range, product
                // flag and category, method, top-X count, date range, option and PY flags, zone,
                // region, branch and firm. Check boxes become "1" or "0", and the last field has
                // no trailing pipe.
                string lcParmZoom = string.Empty;
                lcParmZoom = cbcReportLevel.Text + "|";
                lcParmZoom += (chkEntireExch.IsChecked == true ? "1" : "0") + "|"; ;
                lcParmZoom += cbcExchange.Text + "|";
                lcParmZoom += (chkBookType.IsChecked == true ? "1" : "0") + "|";
                lcParmZoom += cbcBookType.Text + "|";
                lcParmZoom += spnSettlement.Text + "|";
                lcParmZoom += spnSettleTo.Text + "|";
                lcParmZoom += (chkProduct.IsChecked == true ? "1" : "0") + "|";
                lcParmZoom += cbcProdCat.Text + "|";
                lcParmZoom += cbcMethod.Text + "|";
                lcParmZoom += spnTopXNo.Text + "|";
                lcParmZoom += ddpFromDate.Text + "|";
                lcParmZoom += ddpToDate.Text + "|";
                lcParmZoom += (chkOption.IsChecked == true ? "1" : "0") + "|";
                lcParmZoom += (chkPY.IsChecked == true ? "1" : "0") + "|";
                lcParmZoom += cbcZone.Text + "|";
                lcParmZoom += leRegion.Text + "|";
                lcParmZoom += leBranch.Text + "|";
                lcParmZoom += cbcFirm.Text;
                // The zoom form receives the parameter string through its constructor. It is
                // stored in _frmZoom so that the completion handler below can reach its grid and
                // busy controls.
                _frmZoom = new CrossMonthCompare("ClientBrok2924Zoom", lcParmZoom);
                _frmZoom.OptionType = "ClientBrok2924Zoom";
                _frmZoom.GetTabHeading(_frmZoom.OptionType);
                
                // TabHeader is set on this form, not on the zoom form, and is then used as the new
                // tab's caption.
                TabHeader = "Dealer Performance (Mapped Basis) - Zoomed";

                AddTabItem(_frmZoom, string.Format("{0}", TabHeader));
                lcReportNo = "1066";
                // Both dates are the control display texts passed through Helper.year4Dig and
                // parsed strictly as dd/MM/yyyy with British culture. Text in any other format
                // makes ParseExact throw a FormatException, and this handler does not catch it.
                var start = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                var end = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // These request values are fixed for the zoom call: one user-selected day, no
                // bars, no day count and no stock priority.
                int lnUserSelcDays = 1;
                int lnBars = 0;
                int lnDays = 0;

                int lnStockPri = 0;
                int lnTopXRecs;
                // An empty top-X box means 0. Any other text must parse as a 16-bit integer, or
                // Convert.ToInt16 throws a format or overflow exception. For example, "25" gives
                // 25, and "40000" overflows.
                if (!string.IsNullOrWhiteSpace(spnTopXNo.Text))
                    lnTopXRecs = Convert.ToInt16(spnTopXNo.Text);
                else
                    lnTopXRecs = 0;
                // The cast to bool assumes the include-income box is ticked or unticked. A null
                // (indeterminate) state would make the cast throw.
                int lnInOption = ((bool)chkInclIncome.IsChecked) ? 1 : 0;
                // Puts the zoom form into its loading state before the call: the layout group is
                // expanded, the timer starts, the busy indicator shows and FlexiView is disabled.
                // The completion handler reverses these steps.
                _frmZoom.lyoutgrp.IsCollapsed = false;
                _frmZoom.myFlipper.StartTimer();
                _frmZoom.IsLoading = true;
                _frmZoom.bsyIndctr.IsBusy = true;
                _frmZoom.BtnBasic.EnableButton(ButtonType.FlexiView, false);
                int lnOption = ((chkOption.IsChecked == true) ? 1 : 0);
                int lnRange;
                // The range sent to the service depends on the option box and on whether
                // app.lcLicVal matches one fixed value. With the box ticked it is 40 on a match
                // and 20 otherwise. With the box clear it is 30 on a match and 10 otherwise.
                if(chkOption.IsChecked == true)
                {
                    if(app.lcLicVal == "QUAVOVEX-000001")
                    {
                        lnRange = 40;
                    }
                    else
                    {
                        lnRange = 20;
                    }
                }
                else
                {
                    if (app.lcLicVal == "QUAVOVEX-000001")
                    {
                        lnRange = 30;
                    }
                    else
                    {
                        lnRange = 10;
                    }
                }
                
                // A new client is created for each double-click, and the zoom handler is attached
                // to that client only, so earlier clients do not report to it.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.GetTurnoverCompleted += new EventHandler<GetTurnoverCompletedEventArgs>(this.loWebSrv_GetTurnoverZoomCompleted);
                // Most arguments are fields of this form, not values parsed back from lcParmZoom,
                // so the zoom request reuses this form's current filters and its tnReportOutput
                // sort key. "Screen" is the user state that the completion handler checks before
                // filling the grid.
                loWebSrv.GetTurnoverAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype,
                            tcBooktypecode, tnStartsettlement, tnEndSettlement, start, end,
                            tnIgnorefirmnumber, lnRange, lnStockPri, CurrentCompany.BackEnd, tcMainString,
                            tcSubString, lnUserSelcDays, lnBars, lnDays, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion,
                            lcRegionFilter, lnEntireBranch,
                            lcBranchFilter, tcDbfalias, "", "ClientBrok2924Zoom",
                            tnReportOutput, lcProductFilter, lnEntireProduct, lnInOption, lnTopXRecs, lnOption, "","Screen");
            }
        }

        /// <summary>
        /// Runs on the opening form when the zoom request finishes. It clears the zoom form's
        /// loading state, unpacks the compressed result and binds the dealer turnover rows to the
        /// zoom grid.
        /// </summary>
        private void loWebSrv_GetTurnoverZoomCompleted(object sender, GetTurnoverCompletedEventArgs e)
        {
            try
            {
                // The loading state is cleared before the result is checked, so an error still
                // stops the timer and busy indicator.
                _frmZoom.myFlipper.StopTimer();
                _frmZoom.IsLoading = false;
                _frmZoom.bsyIndctr.IsBusy = false;
                // TextEnableDisable and CheckEditClick act on this form, restoring its own
                // controls after the request.
                TextEnableDisable(true);
                // The zoom grid and lo are cleared first. If decompression fails or the user state
                // is not "Screen", the grid stays empty.
                _frmZoom.grConCrossMonth.ItemsSource = null;
                _frmZoom.myFlipper.StopTimer();
                _frmZoom.IsLoading = false;
                CheckEditClick();
                lo = null;

                // ErrorHandle must pass before the payload is unpacked. Execute then fills lo with
                // the list of compressed containers and returns whether that worked.
                if (DeCompressor.ErrorHandle(e.Error, "Message Box", cbcZone, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out lo))
                {
                    if (e.UserState.ToString() == "Screen")
                    {
                        lstSum = new List<Model.getTurnOver>();
                        // The dealer rows are taken only from container 26 of the result and
                        // unpacked as getDealerTurn items. lstSum is reset to a new empty list and
                        // is not filled here.
                        var list = DeCompressor.Execute<List<Model.getDealerTurn>>(lo[26].ListItem, "");

                        if (_frmZoom != null)
                            _frmZoom.grConCrossMonth.ItemsSource = list;
                        // The parameter panel is collapsed once data is bound, so the grid gets
                        // the space.
                        _frmZoom.lyoutgrp.IsCollapsed = true;
                    }
                }

            }
            catch (Exception ex)
            {
                // Errors are reported with a coded prefix and the method name and are not
                // rethrown.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name, "Error Message", cbcReportLevel);
            }
        }
        #endregion
    }
}
