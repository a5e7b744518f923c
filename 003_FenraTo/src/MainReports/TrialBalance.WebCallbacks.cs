/*
 * Handles what happens when the report web service calls for the trial balance screen finish, and
 * the grid and form events that open a zoom. Each completion callback first puts the screen back
 * to idle: it clears IsLoading, stops myFlipper and re-enables the DOS options. It then checks for
 * an error and unpacks the compressed result through DeCompressor. Depending on the call, it binds
 * a list to a grid, passes a file to PrintFactory, or builds a MultiFirmTrial report. The
 * callbacks read shared form state such as OptionType, the filter strings and chkBal, and write
 * the shared lo, loSum and total fields. A zoom can come from a double-click, or from a key-down
 * in the grid that sets _CtrlPressed followed by a Return or F2 key-up.
 */
using AppControls;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using TalteTra;
using Model;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using Microsoft.CSharp;
using System;
using Xceed.Wpf.Toolkit;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Diagnostics;
using DevExpress.Xpf.Core;
using Microsoft.VisualBasic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using FenraTo.MainReports;
using System.Linq;
using System.Collections.Generic;
using System.IO;
using System.IO.IsolatedStorage;
using System.Windows.Resources;
using System.Windows.Markup;
using System.Windows.Threading;
using FenraTo.Web.Reports;




namespace FenraTo.MainReports
{
    public partial class TrialBalance : BaseControl, IBaseControl
    {

        #region All loWebSrv_ Client Methods

        /// <summary>
        /// Completion handler for the multi-firm trial request. It resets the screen and turns the
        /// current filter strings into short header texts. It then unzips the returned file as XML
        /// and opens a MultiFirmTrial report with those headers through ReportModel. Any exception
        /// clears the busy indicator and is written to the error log.
        /// </summary>
        void loRptSrv_getMultiFirmTrialCompleted(object sender, FenraTo.ReportDataProxy.getMultiFirmTrialCompletedEventArgs e)
        {
            try
            {
                bsyIndctrs.IsBusy = false;
                IsLoading = false;
                myFlipper.StopTimer();
                DosOptionEnable(true);



                string loDataBkpFileName = string.Empty;
                // On success the zip name is turned into an .xml name. On failure, only the error
                // text is shown against cboOutPut at this point.
                if (e.Error == null)
                    loDataBkpFileName = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                else
                    MessageHelper.Show(e.Error.Message.ToString(), "Message", cboOutPut);



                // An empty exchange filter is shown as "All Exchange" in the header; otherwise the
                // filter text is used as it is.
                string Exchange = lcExchangeFilter == string.Empty ? "All Exchange" : lcExchangeFilter;

                // The comma-separated zone filter is split, and the pieces are also kept in the
                // lcZone list field.
                string lcZone1 = lcZoneFilter;
                var lcZone2 = lcZone1.Split(',');
                 lcZone = new List<string>(lcZone2);

                string lcZoneF = string.Empty;
          
                // With three or more entries the header keeps only the first three plus "...". For
                // example, "A,B,C,D" and "A,B,C" both give "A,B,C...". With two or fewer the
                // filter text is kept whole, and an empty filter splits into one empty entry and
                // stays empty.
                if (lcZone.Count > 2)
                    lcZoneF = lcZone2[0] + ',' + lcZone2[1] + ',' + lcZone2[2] + "...";
                else
                    lcZoneF = lcZoneFilter;


                // Regions get the same split, list field and shortening as zones.
                string lcRegion1 = lcRegionFilter;
                var lcRegion2 = lcRegion1.Split(',');
                 lcRegion = new List<string>(lcRegion2);

                string lcRegionF = string.Empty;
                if (lcRegion.Count > 2)
                    lcRegionF = lcRegion2[0] + ',' + lcRegion2[1] + ',' + lcRegion2[2] + "...";
                else
                    lcRegionF = lcRegionFilter; 


                // Branches get the same split, list field and shortening as zones.
                string lcBranch1 = lcBranchFilter;
                var lcBranch2 = lcBranch1.Split(',');
                 lcBranch = new List<string>(lcBranch2);

                string lcBranchF = string.Empty;
                if (lcBranch.Count > 2)
                    lcBranchF = lcBranch2[0] + ',' + lcBranch2[1] + ',' + lcBranch2[2] + "...";
                else
                    lcBranchF = lcBranchFilter;                


                // The product list and its shortened text come from _loProductName. Whether "All
                // Product" is shown instead is decided by lcProductFilter below.
                var _loProdFiltera = _loProductName;
                var _loProdFilterb = _loProdFiltera.Split(',');
                 lcProd = new List<string>(_loProdFilterb);

                string _loProdFilter = string.Empty;
                if (lcProd.Count > 2)
                    _loProdFilter = _loProdFilterb[0] + ',' + _loProdFilterb[1] + ',' + _loProdFilterb[2] + "...";
                else
                    _loProdFilter = _loProductName;


                // PreFinancialYear holds the year picked in cboFinyear. It reaches the report only
                // for the MultiFirmC1136 option.
                PreFinancialYear = cboFinyear.Text;

                // Each empty filter becomes an "All ..." label; a non-empty one uses the shortened
                // text built above.
                string LDZone = lcZoneFilter == string.Empty ? "All Zone" : lcZoneF;
                string LDRegion = lcRegionFilter == string.Empty ? "All Region" : lcRegionF;
                string LDBranch = lcBranchFilter == string.Empty ? "All Branch" : lcBranchF;
                string LDProd = lcProductFilter == string.Empty ? "All Product" : _loProdFilter;
                string Firm = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter;



                // All four fallbacks depend on ln1stFirm alone. When it is blank or whitespace,
                // each heading uses its numbered default "Firm 1" to "Firm 4"; otherwise each uses
                // its own ln1stFirm to ln4stFirm value.
                string Firm11 = string.IsNullOrWhiteSpace(ln1stFirm) ? "Firm 1" : ln1stFirm;
                string Firm22 = string.IsNullOrWhiteSpace(ln1stFirm) ? "Firm 2" : ln2stFirm;
                string Firm33 = string.IsNullOrWhiteSpace(ln1stFirm) ? "Firm 3" : ln3stFirm;
                string Firm44 = string.IsNullOrWhiteSpace(ln1stFirm) ? "Firm 4" : ln4stFirm;

                // Controls are re-enabled and the print-file panel is hidden before the unzip, so
                // the screen is usable again even if a later step throws.
                TextEnable();
                CheckEditClick();
                TrialBalancePrintFile.Hide();
                // The returned archive is handed to DeCompressor.UnZipFile with the .xml extension
                // before the report that reads it is built.
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                var reportobj = new MultiFirmTrial();
                reportobj.Parameters["hdMainHeading"].Value = lcMainHeading;


                reportobj.Parameters["hdReportNo"].Value = lcReportNo;
                reportobj.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                // Only MultiFirmC1136 shows the year picked in cboFinyear; every other option
                // shows the company's current financial year.
                if (OptionType == "MultiFirmC1136")
                    reportobj.Parameters["lcFinancialYear"].Value = PreFinancialYear;
                else
                    reportobj.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                reportobj.Parameters["hdExchange"].Value = Exchange;
                reportobj.Parameters["hdZone"].Value = LDZone;
                reportobj.Parameters["hdRegion"].Value = LDRegion;
                reportobj.Parameters["hdBranch"].Value = LDBranch;
                reportobj.Parameters["hdProduct"].Value = LDProd;
                reportobj.Parameters["hdFirmCode"].Value = Firm;
                reportobj.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                reportobj.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;

                // The report file name parameter is the returned zip name with ".zip" removed,
                // e.g. "abc.zip" becomes "abc".
                reportobj.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");

                reportobj.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                reportobj.Parameters["Firm1Heading"].Value = "Firm # " + Firm11;
                reportobj.Parameters["Firm2Heading"].Value = "Firm # " + Firm22;
                reportobj.Parameters["Firm3Heading"].Value = "Firm # " + Firm33;
                reportobj.Parameters["Firm4Heading"].Value = "Firm # " + Firm44;

                // The ReportModel instance is not stored by this method.
                new ReportModel(reportobj, this, null, true);
            }
            catch (Exception ex)
            {
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion handler for the summary request. It binds either the summary list or the
        /// month breakup to the main grid, depending on OptionType.
        /// </summary>
        void loWebSrv_getFinforSummaryCompleted(object sender, FenraTo.MainReportProxy.getFinforSummaryCompletedEventArgs e)
        {
            try
            {
                // Returns at once when loWebSrv has been cleared, leaving the screen in its
                // loading state.
                if (loWebSrv == null) return;
                loWebSrv.getFinancialsummaryCompleted -= loWebSrv_getFinancialsummaryCompleted;

                TextEnable();
                CheckEditClick();
                DosOptionEnable(true);
                myFlipper.StopTimer();
                IsLoading = false;
                // Both checks must pass. Execute fills the shared lo array: lo[0] carries the
                // summary list and lo[1] the month breakup.
                if (DeCompressor.ErrorHandle(e.Error, "Error", chkZone, "") && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    // Only results requested with user state "Screen" are bound to a grid; any
                    // other state just leaves the screen reset.
                    if (e.UserState.ToString() == "Screen")
                    {

                        // TrialBalan1916 binds the month breakup from lo[1]. TrialBalan1914 binds
                        // nothing in this handler.
                        if (OptionType != "TrialBalan1914" & OptionType != "TrialBalan1916")
                        {
                            loSum = DeCompressor.Execute<List<getFinancialSummary>>(lo[0].ListItem, "");

                            // Drops rows where neither net figure is positive. For example, DR 0 /
                            // CR 0 is removed, but DR 0 / CR 5 stays.
                            var LoSelect = loSum.Where(lo1 => lo1.CRNETFIG > 0 || lo1.DRNETFIG > 0).ToList();

                            // A null IsChecked state matches neither branch and leaves ItemsSource
                            // unchanged.
                            if (chkBal.IsChecked == true)
                            {
                                grConTrialBalance.ItemsSource = LoSelect;
                            }
                            else if(chkBal.IsChecked==false)
                            {
                                // When unchecked, every row is shown, deserialized again from
                                // lo[0] instead of reusing loSum.
                                grConTrialBalance.ItemsSource = DeCompressor.Execute<List<getFinancialSummary>>(lo[0].ListItem, ""); 
                            }
                        }
                        else
                        {
                            if (OptionType == "TrialBalan1916")
                                grConTrialBalance.ItemsSource = DeCompressor.Execute<List<getMonthBreakup>>(lo[1].ListItem, "");

                        }
                    }
                }
            }
            catch (Exception ex)
            {
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion handler for the financial summary request. It binds the result to a grid,
        /// locks the filters for zoom options and computes the net totals.
        /// </summary>
        void loWebSrv_getFinancialsummaryCompleted(object sender, FenraTo.MainReportProxy.getFinancialsummaryCompletedEventArgs e)
        {
            string SaveFilePath = "Trialballog" ;
            // Appends an end-time line to the Trialballog file first, even when the result carries
            // an error.
            bllBase.FileWrite(SaveFilePath, "End : " + DateTime.Now.ToLongTimeString() + Environment.NewLine);

            try
            {
                // Unsubscribes itself, so a later request that subscribes again does not run this
                // handler twice.
                loWebSrv.getFinancialsummaryCompleted -= loWebSrv_getFinancialsummaryCompleted;
                TextEnable();
                CheckEditClick();
                DosOptionEnable(true);
                myFlipper.StopTimer();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Error", chkZone, "") && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    if (e.UserState.ToString() == "Screen")
                    {
                        // These three options bind the list without filtering. TrialBalan1914 uses
                        // the group grid, and the other two use the main grid.
                        if (OptionType == "TrialBalan1914" || OptionType == "PeriodicBlZoom" || OptionType=="FamilyWise374")
                        {
                            loSum = DeCompressor.Execute<List<getFinancialSummary>>(lo[0].ListItem, "");
                            if (OptionType == "TrialBalan1914")
                                grConGrpTrialBalance.ItemsSource = loSum;
                            else
                                grConTrialBalance.ItemsSource = loSum;
                        }
                        else
                        {
                            // Gives the ACCTNAME column the DebitColumnTemplate resource as its
                            // display template.
                            for (int i = 0; i < grConTrialBalance.Columns.Count; i++)
                            {
                                if (grConTrialBalance.Columns[i].FieldName == "ACCTNAME")
                                {
                                    grConTrialBalance.Columns[i].DisplayTemplate = (ControlTemplate)this.Resources["DebitColumnTemplate"];
                                }
                            }
                            loSum = DeCompressor.Execute<List<getFinancialSummary>>(lo[0].ListItem, "");

                            // Same filter as in the summary handler: only rows with a positive
                            // debit or credit net figure are kept.
                            var LoSelect = loSum.Where(lo1 => lo1.CRNETFIG > 0 || lo1.DRNETFIG > 0).ToList();

                            if (chkBal.IsChecked == true)
                            {
                                if (OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom")
                                    grConTrialBalance.ItemsSource = LoSelect;
                                else
                                    grConTrialBalance.ItemsSource = LoSelect;
                            }
                            else if(chkBal.IsChecked==false)
                            {
                                // For the two zoom options, rows are sorted by debit net figure
                                // and then by credit net figure, both descending. For example, DR
                                // 50 comes before DR 10, and two rows with DR 10 put the larger CR
                                // first.
                                if (OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom")
                                    grConTrialBalance.ItemsSource = loSum.OrderByDescending(i => i.DRNETFIG).ThenByDescending(i => i.CRNETFIG).ToList();
                                else
                                    grConTrialBalance.ItemsSource = DeCompressor.Execute<List<getFinancialSummary>>(lo[0].ListItem, "");
                            }
                        }
                        if (OptionType != "TrialBalan1916")
                            grConTrialBalance.SetToolTip("Zoom for Ledger");

                        lyoutgrp.IsCollapsed = true;
                        TextEnable();
                        cbcFirm.IsEnabled = true;
                        // This assignment overrides the line above it. The firm combo stays
                        // disabled whenever AppResources.LDDalvezo is true.
                        cbcFirm.IsEnabled = !(AppResources.LDDalvezo);
                        CheckEditClick();


                        // In these zoom options every filter check box and both date pickers
                        // become read-only, so the filters cannot be changed in that view.
                        if (OptionType == "PeriodicBlZoom" || OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom")
                        {
                            chkZone.IsReadOnly = true;
                            chkRegion.IsReadOnly = true;
                            chkBranch.IsReadOnly = true;
                            chkExchange.IsReadOnly = true;
                            chkProduct.IsReadOnly = true;
                            chkFirm.IsReadOnly = true;
                            ddpdtStart.IsReadOnly = true;
                            ddpdtEndTo.IsReadOnly = true;
                            chkBal.IsReadOnly = true;
                            chkBreakup.IsReadOnly = true;
                        }


                        // Totals are taken over the full loSum list, not just the rows shown when
                        // chkBal is checked.
                        netdebitTotal = loSum.Sum(item => item.DRNETFIG);
                        netCreditTotal = loSum.Sum(item => item.CRNETFIG);

                        grVwTrialBalanceView.ShowTotalSummary = true;


                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion handler for the DOS file request. It sends the returned stream to
        /// PrintFactory in the mode picked in cboOutPut.
        /// </summary>
        void loWebSrv_getDosFileCompleted(object sender, getDosFileCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                IsLoading = false;
                DosOptionEnable(true);
                myFlipper.StopTimer();
                bsyIndctrs.IsBusy = false;
                // Errors are reported with cboOutPut as the related control; only an error-free
                // result is printed.
                if (DeCompressor.ErrorHandle(e.Error, "Error", cboOutPut, ""))
                {
                    // Maps cboOutPut text to a mode: "Print" gives 1, "File" 2, "Dos Preview" 4,
                    // and any other text stays 0.
                    short PreviewType = 0;
                    if (cboOutPut.Text == "Print")
                    {
                        PreviewType = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        PreviewType = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                        PreviewType = 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PreviewType, cboOutPut, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Focus is queued on the dispatcher, so cboOutPut regains it after the current
                // event finishes.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => cboOutPut.Focus()));
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the DOS file handler, except that ErrorHandle gets no control to relate the
        /// error to.
        /// </summary>
        void loWebSrv_getCurForthDosFileCompleted(object sender, getCurForthDosFileCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                IsLoading = false;
                DosOptionEnable(true);
                myFlipper.StopTimer();
                bsyIndctrs.IsBusy = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    short PreviewType = 0;
                    if (cboOutPut.Text == "Print")
                    {
                        PreviewType = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        PreviewType = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                        PreviewType = 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PreviewType, cboOutPut, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => cboOutPut.Focus()));
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// A double-click zooms unless the profile disallows zooming. TrialBalan1916 and
        /// BranchWise395 never zoom this way.
        /// </summary>
        private void grVwTrialBalanceView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (!CurrentCompany.AllowZooming)
                {
                    MessageHelper.Show("Zooming has been disabled in profile setting");
                    return;
                }
                if (OptionType != "TrialBalan1916" && OptionType != "BranchWise395")
                    ZoomCalled();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Any key pressed in the grid sets _CtrlPressed, not only Ctrl. The flag is cleared only
        /// after a zoom runs.
        /// </summary>
        private void grVwTrialBalanceView_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                _CtrlPressed = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Return zooms only while _CtrlPressed is set, and F2 zooms regardless. The profile check
        /// comes first, so a disabled profile shows the message instead. Unlike the double-click,
        /// no OptionType is excluded.
        /// </summary>
        private void Form_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if (!CurrentCompany.AllowZooming && ((e.Key == Key.Return & _CtrlPressed) || e.Key == Key.F2))
                {
                    MessageHelper.Show("Zooming has been disabled in profile setting");
                    return;
                }
                if ((e.Key == Key.Return & _CtrlPressed) || e.Key == Key.F2)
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
        /// Same key logic as Form_KeyUp, applied to key-ups raised by the grid view.
        /// </summary>
        private void grVwTrialBalanceView_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (!CurrentCompany.AllowZooming && ((e.Key == Key.Return & _CtrlPressed) || e.Key == Key.F2))
                {
                    MessageHelper.Show("Zooming has been disabled in profile setting");
                    return;
                }
                if ((e.Key == Key.Return & _CtrlPressed) || e.Key == Key.F2)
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
        #endregion
    }
}
