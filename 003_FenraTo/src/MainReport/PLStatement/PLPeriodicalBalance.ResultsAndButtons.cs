/*
 * Receives the results of three asynchronous report requests (profit and loss, balance sheet and
 * schedule) and drives the buttons and filter check boxes of the periodical balance screen. The
 * three completion handlers follow the same steps. Each clears IsLoading, stops myFlipper and
 * detaches itself from loWebSrv. It then unpacks the response through DeCompressor into the shared
 * field lo and decodes lo[0] into a row type chosen by lcOptionType, before filling the totals
 * labels and binding grConPBalance. The Excel and Print buttons read the same lcOptionType and the
 * zone, region, branch, exchange, product and firm check boxes to build headers and file names,
 * and log the action through CallOptionHistory. The check-box handlers switch each filter between
 * "all" and an individual pick, setting the matching flag.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Linq;
using FenraTo.MainReportProxy;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraLayout;
using DevExpress.XtraPrintingLinks;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Docking;
using Model;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.XtraPrinting.Export;
using AppControls;
using DevExpress.Xpf.Core;

namespace FenraTo.MainReport.PLStatement
{
    /// <summary>
    /// Interaction logic for PLPeriodicalBalance.xaml
    /// </summary>
    public partial class PLPeriodicalBalance : BaseControl, IBaseControl
    {
        #region WebServices Calling Methods

        /// <summary>
        /// Runs once per request, because it unsubscribes itself; a later request has to attach the
        /// handler again. Rows are decoded only if ErrorHandle returns true and the outer list
        /// unpacks into lo; only lo[0] is read.
        /// </summary>
        void loWebSrv_getProfitlossCompleted(object sender, FenraTo.MainReportProxy.getProfitlossCompletedEventArgs e)
        {
            try
            {
                // The loading flag and timer are reset before any parsing, so they are cleared
                // whether decoding succeeds or not; the catch block also resets IsLoading.
                IsLoading = false;
                myFlipper.StopTimer();
                loWebSrv.getProfitlossCompleted -= loWebSrv_getProfitlossCompleted;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lo))
                {
                    // The month-breakup option "PLStatemen1919" decodes rows as
                    // PLMonthPeriodicalBalanceSC; every other option uses PLPeriodicalBalanceSC.
                    // Both branches find the totals and bind the grid the same way.
                    if (lcOptionType == "PLStatemen1919")
                    {
                        List<PLMonthPeriodicalBalanceSC> lo1 = DeCompressor.Execute<List<PLMonthPeriodicalBalanceSC>>(lo[0].ListItem, "");
                        if (lo1.Count > 0)
                        {
                            // Totals rows are matched by exact account name after Trim, so any
                            // change in case or inner spacing finds nothing and the label keeps
                            // whatever it showed before. Only the first match of each is used.
                            List<PLMonthPeriodicalBalanceSC> lotbincome = lo1.Where(x => x.CACCOUNTNAME.Trim() == "TOTAL INCOME :").ToList();
                            List<PLMonthPeriodicalBalanceSC> lotbexpense = lo1.Where(x => x.CACCOUNTNAME.Trim() == "TOTAL EXPENSES :").ToList();
                            // Expenses go to the debit label and income to the credit label. The
                            // three-section format prints 1234.5 as "1,234.50" and -1234.5 as
                            // "1234.50", with no sign and no grouping, and it leaves zero as an
                            // empty string.
                            if (lotbexpense.Count > 0)
                                txtDebitTotal.Content = string.Format("{0:#,#.00;#.00;''}", lotbexpense[0].NFINALFIGURE);
                            if (lotbincome.Count > 0)
                                txtCreditTotal.Content = string.Format("{0:#,#.00;#.00;''}", lotbincome[0].NFINALFIGURE);
                            // The grid shows rows ordered by NROWINDICATOR rather than in response
                            // order. OrderBy is stable, so rows with equal indicators keep their
                            // response order.
                            grConPBalance.ItemsSource = lo1.OrderBy(x => x.NROWINDICATOR);
                        }
                    }
                    else
                    {
                        List<PLPeriodicalBalanceSC> lo1 = DeCompressor.Execute<List<PLPeriodicalBalanceSC>>(lo[0].ListItem, "");
                        // A null or empty list leaves both the grid and the totals labels as they
                        // were.
                        if (lo1 != null && lo1.Count > 0)
                        {
                            List<PLPeriodicalBalanceSC> lotbincome = lo1.Where(x => x.CACCOUNTNAME.Trim() == "TOTAL INCOME :").ToList();
                            List<PLPeriodicalBalanceSC> lotbexpense = lo1.Where(x => x.CACCOUNTNAME.Trim() == "TOTAL EXPENSES :").ToList();
                            if (lotbexpense.Count > 0)
                                txtDebitTotal.Content = string.Format("{0:#,#.00;#.00;''}", lotbexpense[0].NFINALFIGURE);
                            if (lotbincome.Count > 0)
                                txtCreditTotal.Content = string.Format("{0:#,#.00;#.00;''}", lotbincome[0].NFINALFIGURE);
                            grConPBalance.ItemsSource = lo1.OrderBy(x => x.NROWINDICATOR);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same steps as the profit-and-loss handler, but the totals are found by CACCOUNTTYPE.
        /// "[Total Application of Funds]" fills the debit label and "[Total Sources of Funds]"
        /// fills the credit label, and rows are bound in response order with no sort.
        /// </summary>
        void loWebSrv_getBalanceSheetCompleted(object sender, FenraTo.MainReportProxy.getBalanceSheetCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                myFlipper.StopTimer();
                loWebSrv.getBalanceSheetCompleted -= loWebSrv_getBalanceSheetCompleted;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lo))
                {
                    // "BalanceShe1925" decodes month-breakup rows; any other option decodes
                    // BSPeriodicalBalanceSC rows.
                    if (lcOptionType == "BalanceShe1925")
                    {
                        List<PLMonthPeriodicalBalanceSC> lo1 = DeCompressor.Execute<List<PLMonthPeriodicalBalanceSC>>(lo[0].ListItem, "");
                        if (lo1.Count > 0)
                        {
                            List<PLMonthPeriodicalBalanceSC> lootrdebit = lo1.Where(x => x.CACCOUNTTYPE.Trim() == "[Total Sources of Funds]").ToList();
                            List<PLMonthPeriodicalBalanceSC> lotbcredit = lo1.Where(x => x.CACCOUNTTYPE.Trim() == "[Total Application of Funds]").ToList();
                            if (lotbcredit.Count > 0)
                                txtDebitTotal.Content = string.Format("{0:#,#.00;#.00;''}", lotbcredit[0].NFINALFIGURE);
                            if (lootrdebit.Count > 0)
                                txtCreditTotal.Content = string.Format("{0:#,#.00;#.00;''}", lootrdebit[0].NFINALFIGURE);
                            grConPBalance.ItemsSource = lo1;
                        }
                    }
                    else
                    {
                        List<BSPeriodicalBalanceSC> lo1 = DeCompressor.Execute<List<BSPeriodicalBalanceSC>>(lo[0].ListItem, "");
                        if (lo1.Count > 0)
                        {
                            List<BSPeriodicalBalanceSC> lootrdebit = lo1.Where(x => x.CACCOUNTTYPE.Trim() == "[Total Sources of Funds]").ToList();
                            List<BSPeriodicalBalanceSC> lotbcredit = lo1.Where(x => x.CACCOUNTTYPE.Trim() == "[Total Application of Funds]").ToList();
                            if (lotbcredit.Count > 0)
                                txtDebitTotal.Content = string.Format("{0:#,#.00;#.00;''}", lotbcredit[0].NFINALFIGURE);
                            if (lootrdebit.Count > 0)
                                txtCreditTotal.Content = string.Format("{0:#,#.00;#.00;''}", lootrdebit[0].NFINALFIGURE);
                            grConPBalance.ItemsSource = lo1;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Schedule results have no totals rows. The handler only binds the grid, and only when the
        /// decoded list is non-empty.
        /// </summary>
        void loWebSrv_getScheduleCompleted(object sender, FenraTo.MainReportProxy.getScheduleCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                myFlipper.StopTimer();
                loWebSrv.getScheduleCompleted -= loWebSrv_getScheduleCompleted;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lo))
                {
                    // "Schedule1922" decodes month-breakup rows; any other option decodes
                    // SCPeriodicalBalanceSC rows.
                    if (lcOptionType == "Schedule1922")
                    {
                        List<PLMonthPeriodicalBalanceSC> lo1 = DeCompressor.Execute<List<PLMonthPeriodicalBalanceSC>>(lo[0].ListItem, "");
                        if (lo1.Count > 0)
                            grConPBalance.ItemsSource = lo1;
                    }
                    else
                    {
                        List<SCPeriodicalBalanceSC> lo1 = DeCompressor.Execute<List<SCPeriodicalBalanceSC>>(lo[0].ListItem, "");
                        if (lo1.Count > 0)
                            grConPBalance.ItemsSource = lo1;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion



        /// <summary>
        /// Attached to PeriodicalBalanceFile.Closed in btnBasic_PrintClick. It resets loading and
        /// the timer, re-enables text entry through TextEnable, runs CheckEditClick, and disposes
        /// only after those steps.
        /// </summary>
        void PeriodicalBalanceFile_Closed(object sender, EventArgs e)
        {
            IsLoading = false;
            TextEnable();
            myFlipper.StopTimer();
            CheckEditClick();
            Dispose();
        }

        /// <summary>
        /// Indexes 0 and 1 set lcReportSelect to "Print" and "File" and enable the copies spinner.
        /// Only "File" makes the file name editable. Indexes 2 and 3 disable the copies spinner but
        /// leave lcReportSelect at its previous value, and any other index changes nothing.
        /// </summary>
        void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboOutPut.SelectedIndex == 0 || cboOutPut.SelectedIndex == 1 || cboOutPut.SelectedIndex == 2 || cboOutPut.SelectedIndex == 3)
                {
                    if (cboOutPut.SelectedIndex == 0)
                    {
                        lcReportSelect = "Print";
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsReadOnly = true;
                    }
                    else if (cboOutPut.SelectedIndex == 1)
                    {
                        lcReportSelect = "File";
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsEnabled = true;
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
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ExcelOption
        /// <summary>
        /// Exports the bound grid to an Excel XML file. The action is logged through
        /// CallOptionHistory before the check for data, so an export with no rows is still
        /// recorded.
        /// </summary>
        void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                DevExpress.Xpf.Grid.GridControl _gridControl = grConPBalance;

                // Each filter caption becomes "All ..." when its check box is ticked, or the
                // picker's current text otherwise. These captions appear only in the long header
                // form built below.
                lcZoneMessage = (chkZone.IsChecked == true) ? "All Zone" : cbcZone.Text;
                lcRegionMessage = (chkRegion.IsChecked == true) ? "All Region" : leRegion.Text;
                lcBranchMessage = (chkBranch.IsChecked == true) ? "All Branch" : leBranch.Text;
                lcExchMessage = (chkExchange.IsChecked == true) ? "All Exchange" : cbcExchange.Text;
                lcProductMessage = (chkProduct.IsChecked == true) ? "All Product" : cbcProduct.Text;
                lcFirmMessage = (chkFirm.IsChecked == true) ? "All Firm" : cbcFirm.Text;
                CallOptionHistory("Excel Click");
                // Picks the header prefix by option family: the four "PLStatemen" codes give the
                // profit-and-loss prefix, the two "BalanceShe" codes give the balance sheet
                // prefix, and anything else gives the schedule prefix. The single '|' evaluates
                // every comparison but gives the same result as '||'.
                sRepHdr = ((lcOptionType == "PLStatemen1917") | (lcOptionType == "PLStatemen2682") | (lcOptionType == "PLStatemen1919") | (lcOptionType == "PLStatemen1942")) ? "Profit & Loss Details For the Financial Year : " : ((lcOptionType == "BalanceShe1923") | (lcOptionType == "BalanceShe1925")) ? "Balance Sheet Details For the Financial Year : " : "Schedule Details For the Financial Year : ";

                // For 1942, 1919, 2682, 1925 and 1923 only PreFinancialYear is appended. Other
                // options, such as "PLStatemen1917" or the schedules, get the company year, the
                // date range and every filter caption, joined by '|' and " -:- " separators.
                sRepHdr += (((lcOptionType == "PLStatemen1942") || (lcOptionType == "PLStatemen1919")) || (lcOptionType == "PLStatemen2682") || (lcOptionType == "BalanceShe1925") || (lcOptionType == "BalanceShe1923")) ? PreFinancialYear :
                              CurrentCompany.FinancialYear + "|Date :" + ddpdtStart.DisplayText + "  To " + ddpdtEndTo.DisplayText + "|Exchange :" + lcExchMessage + " -:- Zone :" + lcZoneMessage + " -:- Region :" + lcRegionMessage + " -:- Branch :" + lcBranchMessage + " -:- Product :" + lcProductMessage + " -:- Firm :" + lcFirmMessage;

                lcExcelFilename = ((lcOptionType == "PLStatemen1917") | (lcOptionType == "PLStatemen2682") | (lcOptionType == "PLStatemen1919") | (lcOptionType == "PLStatemen1942")) ? "ProfitLoss.xml" : ((lcOptionType == "BalanceShe1923") | (lcOptionType == "BalanceShe1925")) ? "BalanceSheet.xml" : "Schedule.xml";

                // The sheet name follows the same three-way family choice as the file name above.
                lcSheetName = ((lcOptionType == "PLStatemen1917") | (lcOptionType == "PLStatemen2682") | (lcOptionType == "PLStatemen1919") | (lcOptionType == "PLStatemen1942")) ? "Profit & Loss" : ((lcOptionType == "BalanceShe1923") | (lcOptionType == "BalanceShe1925")) ? "BalanceSheet.xml" : "Schedule";

                lcFieldname = "CACCOUNTNAME";

                lcColorStyle = "Cyan";
                // Export runs only when the grid has a source. IsLoading is held true for the
                // length of the export call.
                if (_gridControl.ItemsSource != null)
                {
                    IsLoading = true;
                    #region Export

                    // ExportDataGrid returns a message string, and a non-empty result is shown to
                    // the user.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(_gridControl, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    #endregion
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        // A message containing the standard file-in-use text is swapped for a
                        // shorter notice before it is shown.
                        if (lcStr.Contains("The process cannot access the file"))
                        {
                            lcStr = "File Already Open Cannot Save the File";
                        }
                        MessageHelper.Show(lcStr, "Excel");

                    }
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion

        #region Optionhistory

        /// <summary>
        /// Records the screen action through a new add-on service client. MenuName joins a label
        /// for the option, the start and end dates as dd/MM/yyyy and the click text, for example
        /// "...Start Date:&lt;start&gt; End Date:&lt;end&gt;-Excel Click". The checks are
        /// independent ifs, so an option type matching none of them sends MainMenu with whatever
        /// MenuName and nAspUniqueId were last set.
        /// </summary>
        void CallOptionHistory(string _click)
        {

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            MainMenu = "Main Report";
            if (lcOptionType == "PLStatemen1917")
            {
                MenuName = "Main Report-Periodical Balance Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                // The id sent is the number that ends the option code, here 1917 for
                // "PLStatemen1917".
                nAspUniqueId = 1917;
            }
            if (lcOptionType == "BalanceShe1923")
            {
                MenuName = "Main Report-Balance Sheet-Periodical Balance Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 1923;
            }
            if (lcOptionType == "Schedule1920")
            {
                MenuName = "Main Report-Schedule-Periodical Balance Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 1920;
            }
            if (lcOptionType == "PLStatemen1919")
            {
                MenuName = "Main Report-Month Breakup Balance Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 1919;
            }
            if (lcOptionType == "BalanceShe1925")
            {
                MenuName = "Main Report-Balance Sheet-Month Breakup Balance Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 1925;
            }
            if (lcOptionType == "PLStatemen1942")
            {
                MenuName = "Main Report-P & L statement-Actual Vs Budget Details Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 1942;
            }
            if (lcOptionType == "PLStatemen2682")
            {
                MenuName = "Main Report-P & L statement-State Wise P & L Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 2682;
            }
            if (lcOptionType == "Schedule1922")
            {
                MenuName = "Main Report-Schedule-Month Breakup Balance Start Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") +
                " End Date:" + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy") + "-" +
                _click;

                nAspUniqueId = 1922;
            }
            // The call is sent asynchronously with a null user state, and nothing here waits for
            // its reply.
            mOptionHistory.OptionHistoryAsync(MainMenu, MenuName, nAspUniqueId, null);
        }

        #endregion

        /// <summary>
        /// Empties the grid before calling OptionSelect with "Screen", so rows from the previous
        /// run are no longer bound when the new request starts.
        /// </summary>
        void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            grConPBalance.ItemsSource = "";
            OptionSelect("Screen", "");
        }

        #region PrintOption


        /// <summary>
        /// Builds a new modal print window on every click, centered and sized to bsyIndctrs, its
        /// content. The OK action runs OkClick and always returns true.
        /// </summary>
        void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            PeriodicalBalancePrintFile = new BaseDXWindow();
            PeriodicalBalancePrintFile.Title = base.Title + " Print Window";
            PeriodicalBalancePrintFile.WindowStartupLocation = WindowStartupLocation.CenterScreen;
            PeriodicalBalancePrintFile.ResizeMode = ResizeMode.NoResize;
            PeriodicalBalancePrintFile.SizeToContent = SizeToContent.WidthAndHeight;
            PeriodicalBalancePrintFile.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            PeriodicalBalancePrintFile.VerticalAlignment = VerticalAlignment.Center;
            CallOptionHistory("Print Click");
            PeriodicalBalanceFile._CurrActionControl = navCrudOK;
            navCrudOK.OkFunc = () => { OkClick(); return true; };
            PeriodicalBalanceFile.Closed += new EventHandler(PeriodicalBalanceFile_Closed);
            // The default file name is "PLREPORT" for 1917 and 2682 and "BSHEET" for 1923. Every
            // other option, including 1919, 1942 and 1925, gets "SCHEDULE".
            ctxtFilename.Text = ((lcOptionType == "PLStatemen1917") | (lcOptionType == "PLStatemen2682")) ? "PLREPORT" : ((lcOptionType == "BalanceShe1923")) ? "BSHEET" : "SCHEDULE";
            PeriodicalBalancePrintFile.Content = bsyIndctrs;
            // GetOutputType runs first, and the copies spinner is disabled after it, so the
            // spinner starts disabled whatever GetOutputType set. Choosing Print or File in
            // cboOutPut enables it again.
            GetOutputType();
            spnCopies.IsEnabled = false;
            // ShowDialog blocks until the print window closes.
            PeriodicalBalancePrintFile.ShowDialog();
        }



        #endregion



        /// <summary>
        /// F2 on its own, or Return while _CtrlPressed is set, opens the zoom view. The Ctrl state
        /// is then cleared, so the next Return needs Ctrl again.
        /// </summary>
        void Form_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if ((e.Key == Key.Return && _CtrlPressed) || e.Key == Key.F2)
                {
                    ZoomCalled();
                    _CtrlPressed = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }




        /// <summary>
        /// Ticking "all zones" locks the zone picker, clears chkZoneFlag and selects every zone. It
        /// then marks every region selected and rebinds leRegion. The region text shows the first
        /// region code, or an empty string when the list is empty.
        /// </summary>
        void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = false;
            chkZoneFlag = false;
            cbcZone.SelectAllItems();
            foreach (GetRegionMaster rm in _Regioncode)
            {
                rm.NSelect = true;
            }
            leRegion.ItemsSource = _Regioncode;
            leRegion.Text = _Regioncode.Any() ? _Regioncode.First().CROCODE : "";
        }

        /// <summary>
        /// Unticking re-enables the zone picker and sets chkZoneFlag. It also subscribes
        /// cbcZone_SelectedIndexChanged, so zone changes reach DataSelection only after the box has
        /// been unticked at least once.
        /// </summary>
        void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = true;
            chkZoneFlag = true;
            cbcZone.SelectedIndexChanged += cbcZone_SelectedIndexChanged;
        }

        /// <summary>
        /// DataSelection receives the zone picker, the region and branch editors and their backing
        /// lists, so it can narrow regions and branches to the chosen zones.
        /// </summary>
        void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);
        }
        /// <summary>
        /// Ticking "all regions" locks the region picker and marks every region and every branch
        /// selected. It then rebinds both editors and shows the first code of each.
        /// </summary>
        void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                leRegion.IsEnabled = false;
                chkRegionFlag = false;
                foreach (GetRegionMaster rm in _Regioncode)
                {
                    rm.NSelect = true;
                }
                leRegion.ItemsSource = _Regioncode;
                leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                foreach (GetBranchMaster rm in _Branchcode)
                {
                    rm.NSelect = true;
                }
                leBranch.ItemsSource = _Branchcode;
                leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unticking only re-enables the picker and sets chkRegionFlag. The region and branch
        /// selections made while ticked stay as they are.
        /// </summary>
        void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            leRegion.IsEnabled = true;
            chkRegionFlag = true;
        }
        /// <summary>
        /// Ticking "all firms" locks the picker, selects every firm and clears chkFirmFlag.
        /// </summary>
        void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = false;
            cbcFirm.SelectAllItems();
            chkFirmFlag = false;

        }



        /// <summary>
        /// Unticking re-enables the picker and resets it to the first firm, instead of keeping the
        /// all-items selection.
        /// </summary>
        void chkFirm_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = true;
            cbcFirm.SelectedIndex = 0;
            chkFirmFlag = true;
        }
        #region Dataselection


        /// <summary>
        /// An empty zone selection is refused with a message. Region and branch text are cleared
        /// and focus returns to the zone picker; otherwise DataSelection handles the closed popup.
        /// </summary>
        void cbcZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (cbcZone.Text == "")
                {
                    MessageHelper.Show("Zone Cannot be left empty", "Message Box", cbcZone);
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
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Branch narrowing by region is skipped when the branch list is null or empty.
        /// </summary>
        void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (_Branchcode != null && _Branchcode.Count > 0)
                DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);
        }

        /// <summary>
        /// Ticking "all branches" only locks the picker and clears chkBranchFlag. Unlike the region
        /// box, it does not mark any list items selected.
        /// </summary>
        void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = false;
            chkBranchFlag = false;

        }

        /// <summary>
        /// Unticking re-enables the branch picker and sets chkBranchFlag, with no change to the
        /// branch selection.
        /// </summary>
        void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = true;
            chkBranchFlag = true;
        }
        #endregion



    }




}
