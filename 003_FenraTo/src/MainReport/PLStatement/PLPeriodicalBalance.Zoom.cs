/*
 * Opens a drill-down tab for the account row selected in the periodical balance grid, and handles
 * two service callbacks for the same screen. ZoomCalled reads the selected row according to
 * lcOptionType and parses the date range. Balance sheet rows open a TrialBalance screen whose
 * filters are copied and locked; other rows open a FinanceScreen driven by a FinancialGridFilter.
 * loWebSrv_getTrialBalanceDetailsCompleted fills the filter combos from a decompressed result list
 * by fixed index and stores _ExchCode and listfinyear, which ZoomCalled later reads.
 * loRptSrv_getDosProfitlossCompleted unhooks itself and sends the returned zip to the printer, a
 * file or a DOS preview.
 */
#region "Namespaces"

using System;
using System.Text.RegularExpressions;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using System.ServiceModel;
using System.Linq;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using System.Windows.Forms;
using DevExpress.Xpf.Printing;
using Model;
using DevExpress.XtraReports.UI;
using System.Reflection;
using FenraTo.ReportDataProxy;
using FenraTo.MainReportProxy;
using FenraTo.MainReports;
using DevExpress.XtraPrinting;
using DevExpress.Printing.ExportHelpers;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using System.Data;
using DevExpress.Xpf.Docking;

#endregion

namespace FenraTo.MainReport.PLStatement
{
    /// <summary>
    /// Interaction logic for PLPeriodicalBalance.xaml
    /// </summary>
    public partial class PLPeriodicalBalance : AppControls.BaseControl
    {
        #region "Private Function"

        /// <summary>
        /// Clears the shared fields first so values from an earlier zoom cannot leak into this
        /// filter. Option types outside the four checked below skip row reading, leaving
        /// loAccountCode and loAccountName empty, and still open a screen.
        /// </summary>
        private void ZoomCalled()
        {
            // Stays 0 and is passed as IgnoreFirmNumber; firm filtering relies on lcFirmvalue,
            // which takes the firm combo's text here.
            int lnIgnorefirm = 0;
            lcExchangevalue = string.Empty;
            lcBranchValue = string.Empty;
            tcDbfalias = string.Empty;
            lcFirmvalue = cbcFirm.Text;

            int lnIgnoreBranch = 0;
            tcMainString = string.Empty;
            _ProductValue = string.Empty;

            // These flags are fixed for every zoom: IgnoreStartDate 0, IgnoreExchange 1 and
            // PerticularExchange 0 go into the filter unchanged.
            int lnIgnoreStartDate = 0;
            int lnIgnoreExchange = 1;
            int lnPerticularExchange = 0;
            loAccountCode = string.Empty;
            loAccountName = string.Empty;

            // The three profit and loss option types share the PLPeriodicalBalanceSC row type, so
            // one branch reads all of them.
            if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen2682" || lcOptionType == "PLStatemen1942")
            {
                PLPeriodicalBalanceSC loTemp = (PLPeriodicalBalanceSC)grConPBalance.SelectedItem;
                // With no selected row the method returns before any screen is built or any tab is
                // added.
                if (loTemp != null)
                {
                    loAccountCode = loTemp.CACCOUNTCODE;
                    loAccountName = loTemp.CACCOUNTNAME;
                }
                else
                    return;
            }
            else if (lcOptionType == "BalanceShe1923")
            {
                BSPeriodicalBalanceSC loTemp = (BSPeriodicalBalanceSC)grConPBalance.SelectedItem;
                if (loTemp != null)
                {
                    loAccountCode = loTemp.CACCOUNTCODE;
                    // Balance sheet rows supply CACCOUNTTYPE in place of an account name; it ends
                    // up in the filter's FIBSACCT field.
                    loAccountName = loTemp.CACCOUNTTYPE;
                }
                else
                    return;
            }
            else if (lcOptionType == "Schedule1920")
            {
                // Schedule rows use SCPeriodicalBalanceSC but read the same two fields as the
                // profit and loss rows.
                SCPeriodicalBalanceSC loTemp = (SCPeriodicalBalanceSC)grConPBalance.SelectedItem;
                if (loTemp != null)
                {
                    loAccountCode = loTemp.CACCOUNTCODE;
                    loAccountName = loTemp.CACCOUNTNAME;
                }
                else
                    return;
            }

            // Both values are passed through unchanged as AngleSelection and DataSessionID, then
            // reset once the tab is added.
            int intAngleSelection = 32;
            int intDataSessionID = 0;

            // The displayed text goes through Helper.year4Dig before an exact dd/MM/yyyy parse
            // under en-GB; text in any other shape makes ParseExact throw a FormatException.
            DateTime ldtFrom = DateTime.ParseExact(Helper.year4Dig(this.ddpdtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ldtTo = DateTime.ParseExact(Helper.year4Dig(this.ddpdtEndTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            lcFieldHeader = string.Empty;

            // lcFieldHeader is only set when the focused column is one of the two previous-year
            // columns. It keeps the caption text before the first space, so a header "ABC Net"
            // yields "ABC".
            if (grConPBalance.GetFocusedRow() != null)
            {
                if ((grConPBalance.CurrentColumn.FieldName == "NPREVNETFIGURE" || grConPBalance.CurrentColumn.FieldName == "NPREVFINALFIGURE"))
                {
                    lcFieldHeader = grConPBalance.CurrentColumn.HeaderCaption.ToString();
                    lcFieldHeader = lcFieldHeader.Substring(0, lcFieldHeader.IndexOf(" ")).Trim();
                }
            }
            // Balance sheet zooms open a trial balance breakup instead of the finance screen;
            // every other option type takes the else branch.
            if (lcOptionType == "BalanceShe1923")
            {
                // The account code is read from the focused row handle here, not from the
                // SelectedItem read above.
                lcAccountCode = (string)grConPBalance.GetCellValue(grVwPBalanceView.FocusedRowHandle, "CACCOUNTCODE");

                sRepWndTrialBlScr = new TrialBalance("TrialBalan1914", "PeriodicBlZoom", lcAccountCode, PreFinancialYear, null);
                // Forces the balance option on and locks it, relabelling it as a group breakup.
                sRepWndTrialBlScr.chkBal.IsChecked = true;
                sRepWndTrialBlScr.chkBal.IsEnabled = false;
                sRepWndTrialBlScr.lblBal.Label = "Breakup Group Details";

                // Each filter pair is handled the same way: a read-only display control shows this
                // screen's text and the editable combo is hidden. The trial balance therefore
                // shows zone, region, branch, exchange, product and firm as chosen here.
                sRepWndTrialBlScr.cdZone.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cdZone.Text = cbcZone.DisplayText;
                sRepWndTrialBlScr.cbcZone.Visibility = System.Windows.Visibility.Hidden;

                sRepWndTrialBlScr.cdRegion.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cdRegion.Text = leRegion.DisplayText;
                sRepWndTrialBlScr.leRegion.Visibility = System.Windows.Visibility.Hidden;

                sRepWndTrialBlScr.cdBranch.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cdBranch.Text = leBranch.DisplayText;
                sRepWndTrialBlScr.leBranch.Visibility = System.Windows.Visibility.Hidden;

                sRepWndTrialBlScr.cdExchange.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cdExchange.Text = cbcExchange.DisplayText;
                sRepWndTrialBlScr.cbcExchange.Visibility = System.Windows.Visibility.Hidden;

                sRepWndTrialBlScr.cdProduct.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cdProduct.Text = cbcProduct.DisplayText;
                sRepWndTrialBlScr.cbcProduct.Visibility = System.Windows.Visibility.Hidden;

                sRepWndTrialBlScr.cdFirm.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cdFirm.Text = cbcFirm.DisplayText;
                sRepWndTrialBlScr.cbcFirm.Visibility = System.Windows.Visibility.Hidden;

                // The date pickers are locked and given this screen's DateTime values rather than
                // the parsed ldtFrom and ldtTo.
                sRepWndTrialBlScr.ddpdtStart.IsEnabled = false;
                sRepWndTrialBlScr.ddpdtEndTo.IsEnabled = false;

                sRepWndTrialBlScr.ddpdtStart.DateTime = ddpdtStart.DateTime;
                sRepWndTrialBlScr.ddpdtEndTo.DateTime = ddpdtEndTo.DateTime;

                // All six filter check boxes are disabled so the copied criteria cannot be changed
                // in the zoomed screen.
                sRepWndTrialBlScr.chkZone.IsEnabled = false;
                sRepWndTrialBlScr.chkRegion.IsEnabled = false;
                sRepWndTrialBlScr.chkBranch.IsEnabled = false;
                sRepWndTrialBlScr.chkExchange.IsEnabled = false;
                sRepWndTrialBlScr.chkProduct.IsEnabled = false;
                sRepWndTrialBlScr.chkFirm.IsEnabled = false;

                sRepWndTrialBlScr.chkZone.IsChecked = (sRepWndTrialBlScr.chkZone.IsChecked == true) ? true : false;
                sRepWndTrialBlScr.chkRegion.IsEnabled = (sRepWndTrialBlScr.chkRegion.IsEnabled) ? true : false;
                sRepWndTrialBlScr.chkBranch.IsEnabled = (sRepWndTrialBlScr.chkBranch.IsEnabled) ? true : false;
                sRepWndTrialBlScr.chkExchange.IsEnabled = (sRepWndTrialBlScr.chkExchange.IsEnabled) ? true : false;
                sRepWndTrialBlScr.chkProduct.IsEnabled = (sRepWndTrialBlScr.chkProduct.IsEnabled) ? true : false;
                sRepWndTrialBlScr.chkFirm.IsEnabled = (sRepWndTrialBlScr.chkFirm.IsEnabled) ? true : false;

                // The financial year selector is shown, enabled and preset to PreFinancialYear.
                sRepWndTrialBlScr.layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cboFinyear.IsEnabled = true;
                sRepWndTrialBlScr.cboFinyear.Visibility = System.Windows.Visibility.Visible;
                sRepWndTrialBlScr.cboFinyear.Text = PreFinancialYear;

                // Called last, once the copied filters, dates and year are in place on the new
                // screen.
                sRepWndTrialBlScr.ZoomSelect("Screen", "");

                // The tab is added after ZoomSelect, under the same caption the finance screen
                // branch uses.
                AddTabItem(sRepWndTrialBlScr, "Financial Statement Details");

            }
            else
            {
                // An unchecked branch box means one specific branch. PerticularBranch becomes 1
                // and BranchCode takes leBranch's text; a checked box gives 0 and an empty code.
                lnIgnoreBranch = (chkBranch.IsChecked == false) ? 1 : 0;

                lcBranchValue = (chkBranch.IsChecked == false) ? leBranch.Text : string.Empty;

                List<GetSetupParameters> loGetSetupParameters = new List<GetSetupParameters>();

                // Keeps only setup rows whose CFaYear equals the year in cboFinyear. If
                // listfinyear was never loaded, an empty list is passed to FinanceScreen.
                if (listfinyear != null)
                    loGetSetupParameters = listfinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();

                sRepWndFinScr = new FinanceScreen(true, loGetSetupParameters);
                // Several fields carry the empty values set at the top: tcDbfalias, tcMainString
                // and lcExchangevalue. PreFinancialYear starts as the column-header prefix from
                // lcFieldHeader.
                FinancialGridFilter loFGFilter = new FinancialGridFilter
                                                                    {
                                                                        OOWNCODE = loAccountCode,
                                                                        FIBSACCT = loAccountName,
                                                                        StartDate = ldtFrom,
                                                                        EndDate = ldtTo,
                                                                        IgnoreFirmNumber = lnIgnorefirm,
                                                                        AngleSelection = intAngleSelection,
                                                                        DataSessionID = intDataSessionID,
                                                                        strBackEnd = CurrentCompany.BackEnd,
                                                                        strDbFalias = tcDbfalias,
                                                                        strMain = tcMainString,
                                                                        strSub = string.Empty,
                                                                        ExchangeName = lcExchangevalue,
                                                                        BranchCode = lcBranchValue,
                                                                        FirmCodes = lcFirmvalue,
                                                                        IgnoreStartDate = lnIgnoreStartDate,
                                                                        IgnoreExchange = lnIgnoreExchange,
                                                                        PerticularExchange = lnPerticularExchange,
                                                                        PerticularBranch = lnIgnoreBranch,
                                                                        OnlyClient = 1,
                                                                        SortingBy = "FIBSACCT",
                                                                        PreFinancialYear = lcFieldHeader,
                                                                    };

                // Profit and loss zooms replace the header-derived year with the PreFinancialYear
                // field, so lcFieldHeader only survives for the schedule and any other option
                // types.
                if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen2682" || lcOptionType == "PLStatemen1942")
                {
                    loFGFilter.PreFinancialYear = PreFinancialYear;
                    sRepWndFinScr.cboFinyear.Text = PreFinancialYear;
                }
                // The filter is assigned before FillGridData below, which runs with whatever
                // filter, dates and exchange list are set at that point.
                sRepWndFinScr.objFilterOfGrid = loFGFilter;
                sRepWndFinScr.dtFrom.Text = ldtFrom.ToString("dd/MM/yyyy");
                sRepWndFinScr.laySelectCri.Visibility = System.Windows.Visibility.Hidden;
                sRepWndFinScr.txtAccCode.IsReadOnly = true;
                sRepWndFinScr.layoutItem10.Visibility = System.Windows.Visibility.Hidden;
                sRepWndFinScr.dtTo.Text = ldtTo.ToString("dd/MM/yyyy");
                // Binding the account details layout to the filter shows the filter's values in
                // that part of the screen.
                sRepWndFinScr.layAccDetails.DataContext = loFGFilter;
                sRepWndFinScr.txtAccCode.Visibility = System.Windows.Visibility.Hidden;
                // The plain account code box is hidden and a read-only zoom box shows
                // loAccountCode instead.
                sRepWndFinScr.txtAccCodeZoom.Visibility = System.Windows.Visibility.Visible;
                sRepWndFinScr.txtAccCodeZoom.Text = loAccountCode;
                sRepWndFinScr.txtAccCodeZoom.IsReadOnly = true;
                // EntireExchange is 1 only when chkExchange is explicitly checked; unchecked or
                // indeterminate gives 0.
                sRepWndFinScr.objFilterCriteria.EntireExchange = (chkExchange.IsChecked == true) ? 1 : 0;
                sRepWndFinScr.objFilterCriteria.EntireOperation = 1;
                // Supplies the exchange list kept by the load callback; if that callback has not
                // run, _ExchCode holds whatever it held before.
                sRepWndFinScr.listExchange = _ExchCode;
                sRepWndFinScr.FillGridData();
                AddTabItem(sRepWndFinScr, "Financial Statement Details");
                // After the tab is added, locals and shared fields are cleared. The string fields
                // end as null here, while the trial balance branch leaves them as set at the top,
                // with lcFirmvalue still holding the firm text.
                lnIgnorefirm = 0;
                lcExchangevalue = null;
                lcBranchValue = null;
                tcDbfalias = null;
                lcFirmvalue = null;
                lnIgnoreBranch = 0;
                tcMainString = null;
                _ProductValue = null;
                lnIgnoreStartDate = 0;
                lnIgnoreExchange = 0;
                lnPerticularExchange = 0;
                intAngleSelection = 0;
                loAccountCode = null;
                loAccountName = null;
                intDataSessionID = 0;
                sRepWndFinScr = null;
                loFGFilter = null;
            }
        }
        #endregion


        #region "Events"

        /// <summary>
        /// Runs when the trial balance setup data arrives. IsLoading is cleared first, then the
        /// combos are filled only if ErrorHandle accepts e.Error and Execute yields mList.
        /// </summary>
        private void loWebSrv_getTrialBalanceDetailsCompleted(object sender, getTrialBalanceDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, e.Error, out mList))
                    {
                        loSoftwareTyp = new List<tblld>();
                        // Index 8 holds the software type flags; only the first entry's Str1 and
                        // Str2 are read below.
                        loSoftwareTyp = DeCompressor.Execute<List<tblld>>(mList[8].ListItem);
                        // Only PLStatemen1917 gets a selection criteria list. "Include DP
                        // Balances" is offered when the user is not OleClass and either flag is
                        // "Y"; otherwise only the comparison criterion is offered.
                        if (lcOptionType == "PLStatemen1917")
                        {
                            SelCri = new List<GetMarRiskMonitor>();
                            if (!CurrentUser.OleClass && (loSoftwareTyp[0].Str1 == "Y" || loSoftwareTyp[0].Str2 == "Y"))
                            {
                                SelCri.Add(new GetMarRiskMonitor()
                                {
                                    Criteria = "Previous Year Comparison"
                                });

                                SelCri.Add(new GetMarRiskMonitor()
                                {
                                    Criteria = "Include DP Balances"
                                });
                            }
                            else
                            {
                                SelCri.Add(new GetMarRiskMonitor()
                                {
                                    Criteria = "Previous Year Comparison"
                                });
                            }

                            cboSelectionCriteria.DisplayMember = "Criteria";
                            cboSelectionCriteria.ValueMember = "Criteria";
                            cboSelectionCriteria.ItemsSource = SelCri;
                        }

                        // Index 0 holds exchanges, decompressed once for _ExchCode, which
                        // ZoomCalled passes on, and again for the combo. SelectAllItems leaves
                        // every exchange selected.
                        _ExchCode = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                        cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                        cbcExchange.DisplayMember = "CODE";
                        cbcExchange.ValueMember = "CODE";
                        cbcExchange.SelectedIndex = 0;
                        cbcExchange.SelectAllItems();

                        _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mList[1].ListItem);
                        // Every branch is marked NSelect, and the lookup's text is set to the
                        // first branch code.
                        foreach (var loTemp in _Branchcode)
                        {
                            loTemp.NSelect = true;
                        }
                        leBranch.ItemsSource = _Branchcode;
                        leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;

                        cbcProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                        cbcProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        cbcProduct.ValueMember = "NPRODUCTCODE";
                        cbcProduct.SelectedIndex = 0;
                        cbcProduct.SelectAllItems();

                        // Regions at index 3 follow the same pattern as branches: all marked
                        // NSelect, text set to the first region code.
                        _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(mList[3].ListItem);
                        foreach (var loTemp in _Regioncode)
                        {
                            loTemp.NSelect = true;
                        }
                        leRegion.ItemsSource = _Regioncode;
                        leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;

                        // Zones at index 4 fill both the combo and _ZonalMaster, with all items
                        // selected.
                        cbcZone.ItemsSource = DeCompressor.Execute<List<GetZonalMaster>>(mList[4].ListItem);
                        _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(mList[4].ListItem);
                        cbcZone.DisplayMember = "CZOCODE";
                        cbcZone.ValueMember = "CZOCODE";
                        cbcZone.SelectedIndex = 0;
                        cbcZone.SelectAllItems();

                        cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mList[5].ListItem);
                        cbcFirm.DisplayMember = "CUSERFIRMCODE";
                        cbcFirm.ValueMember = "CFIRMNAME";

                        // Selects the firm whose CUSERFIRMCODE text equals
                        // CurrentCompany.Firmnumber. With several matches the last one wins; with
                        // none the selection is left unchanged.
                        var query = (List<GetFirmMaster>)cbcFirm.ItemsSource;
                        var result = cbcFirm.Items.Count;
                        for (int i = 0; i <= query.Count - 1; i++)
                        {
                            if (query[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            {
                                cbcFirm.SelectedIndex = i;
                            }
                        }

                        // The firm filter starts unchecked with its combo enabled, so the
                        // company's firm chosen above is the active filter.
                        chkFirm.IsChecked = false;
                        cbcFirm.IsEnabled = true;


                        // Financial years at index 7 are loaded only for these option types. The
                        // combo is preset to the current company year through both SelectedItem
                        // and EditValue.
                        if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen1919" || lcOptionType == "PLStatemen1942" || lcOptionType == "PLStatemen2682" || lcOptionType == "BalanceShe1923" || lcOptionType == "BalanceShe1925")
                        {
                            listfinyear = DeCompressor.Execute<List<GetSetupParameters>>(mList[7].ListItem);
                            // res1[0] assumes the current company year exists among the loaded
                            // setup rows.
                            var res1 = listfinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                            cboFinyear.ItemsSource = listfinyear;
                            cboFinyear.SelectedItem = res1[0].CFaYear;
                            cboFinyear.EditValue = CurrentCompany.FinancialYear;
                        }

                        // States at index 6 are only used by PLStatemen2682.
                        if (lcOptionType == "PLStatemen2682")
                        {
                            var lstState = DeCompressor.Execute<List<StateSC>>(mList[6].ListItem);
                            cboState.ItemsSource = lstState;
                            cboState.DisplayMember = "cstate";
                            cboState.ValueMember = "cstate";
                        }
                    }
                }
                // The zone popup handler is attached after the load, whether or not the result
                // passed the error checks.
                this.cbcZone.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcZone_PopupClosed);
            }
            catch (Exception ex)
            {
                // Failures are logged with the method name and not rethrown, so the screen stays
                // open with whatever was filled before the exception.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unsubscribes itself first, so each subscription made for a print request is handled
        /// once.
        /// </summary>
        private void loRptSrv_getDosProfitlossCompleted(object sender, getDosProfitlossCompletedEventArgs e)
        {
            loRptSrv.getDosProfitlossCompleted -= new EventHandler<getDosProfitlossCompletedEventArgs>(loRptSrv_getDosProfitlossCompleted);
            IsLoading = false;

            // Stops the timer and clears IsLoading before the result is examined, including when
            // an error follows.
            myFlipper.StopTimer();

            // Only these three UserState values are acted on; any other state returns without
            // printing.
            if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Maps the request to a print type: File gives 2, Printer gives 1 and Dos
                    // Preview gives 4.
                    int PrintDocType = (e.UserState.Equals("File") ? 2 : (e.UserState.Equals("Printer") ? 1 : 4));
                    if (e.UserState.Equals("Dos Preview"))
                    {
                        // A DOS preview is opened only after the user confirms with Ok; file and
                        // printer output go straight to PrintFactory.
                        var result = AppControls.MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", AppControls.MsgBoxBtnType.OkCancel);
                        if (result == AppControls.ErrorWindow.Result.Ok)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintDocType, null, true);
                    }
                    else
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintDocType, null, true);
                }
            }

        }


        #endregion
    }
}
