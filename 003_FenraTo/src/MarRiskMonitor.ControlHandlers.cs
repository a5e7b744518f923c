/*
 * Event handlers for a WPF risk screen that works in one of two modes, chosen by tcOption: the
 * risk factor grid when it equals "brMultiFirmC453", and the margin funding grid otherwise. A row
 * double-click checks the dates and numeric inputs and builds comma-separated firm and exchange
 * lists from the combo selections. It then sets flags from the selection criteria text and starts
 * the asynchronous LD_MarginFundingBreakup call. After that call is sent, lRefreshedClicked is
 * true, and Save stays blocked until a later double-click clears the flag. Excel export either
 * writes the visible grid or downloads a zipped file named by lcExcelFile. Checkbox Loaded
 * handlers restore saved states once each.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Resources;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Controls;
using System.Windows.Input;
using System.Reflection;
using DevExpress.Xpf.Printing;
using AppControls;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using TalteTra;
using Model;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using SolvoRa;
using FenraTo.AddonProxy;
using FenraTo.ServiceReference1;

namespace FenraTo
{
    public partial class MarRiskMonitor : BaseControl, IBaseControl
    {
        #region private methods
        /// <summary>
        /// Logs the export in the option history, then asks the user for a format: Yes exports the
        /// visible grid directly, and No downloads a file prepared earlier on the server.
        /// </summary>
        private void ExcelClick()
        {
            
            // A new client is created and its handler attached on every click, so the history call
            // never reuses an earlier proxy.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryCompleted += (_AddonProxy_OptionHistoryCompleted);
            // The mode picks which history entry is recorded, 453 for risk factors and 1134 for
            // margin funding, with matching description text.
            if (tcOption.Equals("brMultiFirmC453"))
            {
                _AddonProxy.OptionHistoryAsync("QuanevoData", "Multi Firm Combined Details - Risk Factor - Excel Click", 453, null);
            }
            else
            {
                _AddonProxy.OptionHistoryAsync("QuanevoData", "Multi Firm Combined Details - Margin Funding Risk Monitoring - Excel Click", 1134, null);
            }
            ErrorWindow.Result Results = MessageHelper.Show("Would you like to export Yes for XLS No for CSV", "Excel", MsgBoxBtnType.YesNo);
            if (Results == ErrorWindow.Result.Yes)
            {
                if (tcOption.Equals("brMultiFirmC453"))
                {
                    // Export runs only when the grid has a data source and a non-null filter
                    // string; otherwise the user is told there is nothing to export.
                    if (grdRiskFact.ItemsSource != null && grdRiskFact.FilterString != null)
                    {
                        // The report header has two parts joined by a pipe: the financial year
                        // title, then the three dates exactly as the editors display them.
                        sRepHdr = "Risk Factor FOR THE FINANCIAL YEAR : " + CurrentCompany.FinancialYear;
                        sRepHdr = sRepHdr + "| Transaction Date : " + dtxtTransactiondate.DisplayText + " Cash Pay-In Date : " + dtxtCashPayindate.DisplayText + " F/O Pay-In Date : " + dtxtFOPayindate.DisplayText;
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdRiskFact, "RiskFact", "RiskFact", sRepHdr, CurrentCompany.Telnofen, "ClientCode|ClientName", "Cyan|Yellow", AppResources.XLVersion);
                        // ExportDataGrid returns a message string, and it is shown only when it is
                        // not blank.
                        if (!string.IsNullOrWhiteSpace(lcStr))
                        {
                            MessageHelper.Show(lcStr, "Export Done", "");
                        }
                        this.IsLoading = false;
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found for Export to Excel", "No Data", dtxtTransactiondate);
                    }
                }
                else
                {
                    // In margin funding mode, when either condition fails, the method ends without
                    // a message.
                    if (grdMarRiskMonitor.ItemsSource != null && grdMarRiskMonitor.FilterString != null)
                    {
                        sRepHdr = "MARGIN FUNDING RISK MONITORING REPORT FOR THE FINANCIAL YEAR : " + CurrentCompany.FinancialYear;
                        sRepHdr = sRepHdr + "| Transaction Date : " + dtxtTransactiondate.DisplayText + " Cash Pay-In Date : " + dtxtCashPayindate.DisplayText + " F/O Pay-In Date : " + dtxtFOPayindate.DisplayText;
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdMarRiskMonitor, "MarRiskDtls", "MarRiskDtls", sRepHdr, CurrentCompany.Telnofen, "ClientCode|ClientName", "Cyan|Yellow", AppResources.XLVersion);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                        {
                            MessageHelper.Show(lcStr, "Export Done", "");
                        }
                        this.IsLoading = false;
                    }
                }
            }
            else
            {
                // lcExcelFile is set outside this method; when it is blank, no server file exists
                // to fetch, so the user gets the no-data message.
                if (!string.IsNullOrWhiteSpace(lcExcelFile))
                {
                    this.IsLoading = true;
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    // The completion handler is attached before the async download starts, so the
                    // completion event cannot fire before anything is listening.
                    _AddonProxy.DownloadFileCompleted += (_AddonProxy_DownloadFileCompleted);
                    // The server file is requested under its base name plus ".zip"; unpacking
                    // happens after the download completes.
                    _AddonProxy.DownloadFileAsync(lcExcelFile + ".zip");
                }
                else
                {
                    MessageHelper.Show("No Data Found for Export to Excel", "No Data", dtxtTransactiondate);
                }
            }
        }
      

        /// <summary>
        /// Runs when a download ends: it clears the busy state, and if the user presses OK, it
        /// unzips the downloaded file and opens it.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            this.IsLoading = false;
            ErrorWindow.Result openExpFile = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OK);
            if (openExpFile == ErrorWindow.Result.OK)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// The handler removes itself before showing the error, so each subscription reports at
        /// most one upload error.
        /// </summary>
        private void oUpload_UploadError(object sender, UploadErrorEventArgs e)
        {
            this.oUpload.UploadError -= oUpload_UploadError;
            MessageHelper.Show(e.Message);
        }
        #endregion
        #region CheckEdit
        /// <summary>
        /// Stores the loaded checkbox in the field so later code reads this instance, and restores
        /// its state from lbchkEntireExchange. It then detaches, so a later Loaded event cannot
        /// overwrite what the user has chosen since.
        /// </summary>
        private void nchkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireExchange = (CheckEdit)sender;
            nchkEntireExchange.IsChecked = lbchkEntireExchange;
            nchkEntireExchange.Loaded -= nchkEntireExchange_Loaded;
        }
        /// <summary>
        /// Works the same way for the firm checkbox: it captures the instance, restores
        /// lbchkEntireFirmnumber, and runs once.
        /// </summary>
        private void nchkEntireFirmnumber_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireFirmnumber = (CheckEdit)sender;
            nchkEntireFirmnumber.IsChecked = lbchkEntireFirmnumber;
            nchkEntireFirmnumber.Loaded -= nchkEntireFirmnumber_Loaded;
        }
        /// <summary>
        /// Detaching before setting IsChecked makes no difference here, because setting IsChecked
        /// does not raise Loaded.
        /// </summary>
        private void nchkAccruedInterest_Loaded(object sender, RoutedEventArgs e)
        {
            nchkAccruedInterest = (CheckEdit)sender;
            nchkAccruedInterest.Loaded -= nchkAccruedInterest_Loaded;
            nchkAccruedInterest.IsChecked = lbchkAccruedInterest;
        }
        
        /// <summary>
        /// Switches dependent controls through EnableOnAccured; a null (indeterminate) IsChecked
        /// counts as false.
        /// </summary>
        private void nchkAccruedInterest_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (nchkAccruedInterest.IsChecked == true)
                EnableOnAccured(true);
            else
                EnableOnAccured(false);
        }        
        #endregion

        #region BasicButtons
        /// <summary>
        /// Saves only when no breakup request has been sent since the flag was last cleared, and
        /// only when the grid has at least one visible row.
        /// </summary>
        private void basicButtons1_SaveClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (lRefreshedClicked == false)
            {
                if (grdMarRiskMonitor.VisibleRowCount > 0)
                {
                    SaveClick();
                }
            }
        }

        private void basicButtons1_ExcelClick(object sender, AppControls.BasicButtonArgs e)
        {
            ExcelClick();
        }

        /// <summary>
        /// The Export button starts a refresh with the "Export" argument rather than the Excel
        /// export path above.
        /// </summary>
        private void basicButtons1_ExportClick(object sender, AppControls.BasicButtonArgs e)
        {
            RefreshClick("Export");
        }         
        #endregion

        #region grvwRiskFact & grvwMarRiskMonitor
        /// <summary>
        /// Loads the breakup details for the focused client. The inner catch restores the busy
        /// state and logs the error; the outer catch logs anything that escapes, including failures
        /// inside the inner catch.
        /// </summary>
        private void grvwMarRiskMonitor_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                // These are cleared so that the firm and exchange loops below leave the last
                // selected code in them.
                lcExchangecode = string.Empty;
                lcFirmcode = string.Empty;
                try
                {
                    // Cleared first, so Save stays blocked only once a new request has actually
                    // been sent below.
                    lRefreshedClicked = false;
                    short lnExportExcelYn = 0;                
                    // Each date is first passed through year4Dig and then parsed strictly as
                    // dd/MM/yyyy. Text that cannot be parsed throws, and the catch below logs it.
                    DateTime tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime tdCashPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime tdFOPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // Nothing happens unless the focused row has a ClientCode; the client name and
                    // branch are then read from the same row.
                    if (grdMarRiskMonitor.GetCellValue(grdMarRiskMonitor.View.FocusedRowHandle, grdMarRiskMonitor.Columns["ClientCode"]) != null)
                    {
                        tcClientcode = grdMarRiskMonitor.GetCellValue(grdMarRiskMonitor.View.FocusedRowHandle, grdMarRiskMonitor.Columns["ClientCode"]).ToString();
                        tcClientname = grdMarRiskMonitor.GetCellValue(grdMarRiskMonitor.View.FocusedRowHandle, grdMarRiskMonitor.Columns["ClientName"]).ToString();
                        tcBranchcode = grdMarRiskMonitor.GetCellValue(grdMarRiskMonitor.View.FocusedRowHandle, grdMarRiskMonitor.Columns["BranchCode"]).ToString();                    
                        // These checks use calendar-day differences. For example, with a
                        // transaction date of 10/06 and a cash pay-in of 11/06, the difference is
                        // 1 day: the first check passes, and the T+2 check fails. A cash pay-in of
                        // 12/06 gives 2 and passes both checks.
                        if ((tdCashPayindate - tdTransactiondate).Days <= 0)
                        {
                            MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date");
                            return;
                        }
                        if ((tdCashPayindate - tdTransactiondate).Days <= 1)
                        {
                            MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                            return;
                        }
                        // F&O pay-in must be at least one day after the transaction date.
                        if ((tdFOPayindate - tdTransactiondate).Days <= 0)
                        {
                            MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date");
                            return;
                        }
                        // Cash pay-in may equal F&O pay-in but must not come before it. For
                        // example, F&O on 12/06 with cash on 11/06 gives -1 and is rejected.
                        if ((tdCashPayindate - tdFOPayindate).Days < 0)
                        {
                            MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date");
                            return;
                        }
                        // Shared request fields are reset here so values from an earlier
                        // double-click are not sent again.
                        tcDatacriteria = string.Empty;
                        tcDbfalias = string.Empty;
                        int lnOptioncode = 0;
                        double lnHaircut = 0;
                        tcBackend = "Oracleyn";
                        double lnLossper = 0;
                        double lnProfitper = 0;
                        int lnAgefilter = 0;
                        int tnIgnoreSpan = 0;
                        int tnClearFinBal = 0;
                        int tnExportExcelYn = 0;
                        int tnClearStockBal = 0;
                        tcExchangeFilter = string.Empty;
                        lcIudsstring = string.Empty;
                        lcCudsstring = string.Empty;
                        lcFirmstring = string.Empty;
                        int tnBalanceMargin = 0;
                        if (ntxtlosspercentage.DisplayText != "")
                        {
                            lnLossper = Convert.ToDouble(ntxtlosspercentage.Text);
                            if (lnLossper < 0)
                            {
                                MessageHelper.Show("Loss % should be greater than or equal to Zero");
                                return;
                            }
                        }
                        else
                        {
                            lnLossper = 0;
                        }
                        if (ntxtProfitpercentage.DisplayText != "")
                        {
                            lnProfitper = Convert.ToDouble(ntxtProfitpercentage.Text);
                            if (lnProfitper < 0)
                            {
                                MessageHelper.Show("Profit % should be greater than or equal to Zero");
                                return;
                            }
                        }
                        else
                        {
                            lnProfitper = 0;
                        }
                        if (ntxtHaircut.DisplayText != "")
                        {
                            lnHaircut = Convert.ToDouble(ntxtHaircut.Text);
                            if (lnHaircut < 0)
                            {
                                MessageHelper.Show("Hair Cut % should be greater than or equal to Zero");
                                return;
                            }
                        }
                        else
                        {
                            lnHaircut = 0;
                        }
                        // The outstanding sales value is range-checked here, as -100 to 100
                        // inclusive, and the same text becomes lnAgefilter further down.
                        if (ntxtOssalesper.DisplayText != "")
                        {
                            double lnPercentage = Convert.ToDouble(ntxtOssalesper.Text);
                            if ((Math.Abs(lnPercentage)) > 100)
                            {
                                MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100");
                                return;
                            }
                        }
                        // The busy state is set before the firm and exchange checks, so every
                        // early return after this point must undo both IsLoading and
                        // EnableDisable.
                        this.IsLoading = true;
                        EnableDisable(false);
                        lcIudsstring = string.Empty;
                        lcFirmstring = string.Empty;
                        // At least one firm must be selected.
                        if (this.ccboFirmnumber.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Firmnumber to Retrieve Data");
                            this.IsLoading = false;
                            EnableDisable(true);
                            return;
                        }
                        else
                        {
                            IlstCboFirm = ccboFirmnumber.SelectedItems;
                            // Builds "A,B,C," from the selected firm codes; both strings get the
                            // same content.
                            for (int i = 0; i <= IlstCboFirm.Count - 1; i++)
                            {
                                GetFirmMaster loGetFirm = ((GetFirmMaster)IlstCboFirm[i]);
                                lcFirmcode = loGetFirm.CUSERFIRMCODE.ToString().Trim();
                                lcIudsstring = lcIudsstring + lcFirmcode + ",";
                                lcFirmstring = lcFirmstring + lcFirmcode + ",";
                            }
                            // The trailing comma is removed only when the string is longer than 2.
                            // For example, "01," becomes "01", but a one-character code gives
                            // "1,", which is length 2 and is left as is.
                            if (lcFirmstring .Length > 2)
                            lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);
                            if (lcIudsstring.Length > 2)
                            lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 1);
                        }
                        // When Entire Exchange is unchecked, at least one exchange must be
                        // selected. When it is checked, the current selection is still used with
                        // no count check, so an empty selection gives an empty filter.
                        if (nchkEntireExchange.IsChecked == false)
                        {
                            if (this.ccboExchange.SelectedItems.Count == 0)
                            {
                                MessageHelper.Show("Please Select Exchange to Retrieve Data");
                                this.IsLoading = false;
                                EnableDisable(true);
                                return;
                            }
                            else
                            {
                                IList LIstcboExchange = ccboExchange.SelectedItems;
                                for (int i = 0; i <= LIstcboExchange.Count - 1; i++)
                                {
                                    ExchangeMaster loExchange = ((ExchangeMaster)LIstcboExchange[i]);
                                    lcExchangecode = loExchange.CODE.ToString().Trim();
                                    tcExchangeFilter = tcExchangeFilter + lcExchangecode + ",";
                                }
                            }
                        }
                        else
                        {
                            IList LIstcboExchange = ccboExchange.SelectedItems;
                            for (int i = 0; i <= LIstcboExchange.Count - 1; i++)
                            {
                                ExchangeMaster loExchange = ((ExchangeMaster)LIstcboExchange[i]);
                                lcExchangecode = loExchange.CODE.ToString().Trim();
                                tcExchangeFilter = tcExchangeFilter + lcExchangecode + ",";
                            }
                        }
                        // The same length rule trims the trailing comma from the exchange list.
                        if (tcExchangeFilter.Length > 2)
                            tcExchangeFilter = tcExchangeFilter.Substring(0, tcExchangeFilter.Length - 1);

                        // lnOptioncode starts at 0, so it ends as 1 in both branches; only
                        // tnProductgroup differs between them.
                        if (cboSelectionCriteria.Text.Contains("Product Group"))
                        {
                            lnOptioncode = 1 + lnOptioncode;
                            tnProductgroup = 1;
                        }
                        else
                        {
                            lnOptioncode = 1;
                            tnProductgroup = 0;
                        }
                        // Each option is detected by a substring search of the combo's text, so
                        // several options can be on at once, and each maps to its own 0/1 flag or
                        // boolean.
                        bool tlUncatAsCateg = false;
                        if (cboSelectionCriteria.Text.Contains("Categorized Clients"))
                        {
                            tlUncatAsCateg = true;
                        }
                        else
                        {
                            tlUncatAsCateg = false;
                        }
                        if (cboSelectionCriteria.Text.Contains("Balance Margin"))
                        {
                            tnBalanceMargin = 1;
                        }
                        else
                        {
                            tnBalanceMargin = 0;
                        }
                        if (cboSelectionCriteria.Text.Contains("Ignore Span"))
                        {
                            tnIgnoreSpan = 1;
                        }
                        else
                        {
                            tnIgnoreSpan = 0;
                        }
                        if (cboSelectionCriteria.Text.Contains("Clear Fin. Balance"))
                        {
                            tnClearFinBal = 1;
                        }
                        else
                        {
                            tnClearFinBal = 0;
                        }
                        if (ntxtOssalesper.DisplayText != "")
                        {
                            lnAgefilter = Convert.ToInt32(ntxtOssalesper.Text);
                        }
                        else
                        {
                            lnAgefilter = 0;
                        }
                        if (cboSelectionCriteria.Text.Contains("Clear Stocks"))
                        {
                            tnClearStockBal = 1;
                        }
                        else
                        {
                            tnClearStockBal = 0;
                        }
                        // The aging spin value is converted from its text, and blank or
                        // non-numeric text throws into the catch below.
                        int tnaging = Convert.ToInt32(spinage.Text);
                        int tnOptimized = 0;
                        if (cboSelectionCriteria.Text.Contains("Login Firm Set"))
                            tnOptimized = 1;
                        // These two flags come from Helper.ComboSelectedItem rather than a text
                        // search; the POA flag uses the text search like the others.
                        int tnTranModeClrChk = Helper.ComboSelectedItem(cboSelectionCriteria, "Transfer Mode Clearance");
                        int tnIgnoreCUSA = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore CUSA Account");
                        int tnIgnoreCUSAPOA = cboSelectionCriteria.Text.Contains("Ignore POA Benefit") ? 1 : 0;
                        // A new service client is created for each request, and the result is
                        // handled in loSvc1_LD_MarginFundingBreakupCompleted. The busy state stays
                        // on until that handler or an error clears it.
                        loSvc1 = ServiceFactory.CreateService1Client();
                        loSvc1.LD_MarginFundingBreakupCompleted += (loSvc1_LD_MarginFundingBreakupCompleted);
                        loSvc1.LD_MarginFundingBreakupAsync(tcBackend, lnExportExcelYn, tcDbfalias, lnHaircut, tdTransactiondate, lnLossper, lnProfitper, tnExportExcelYn, lnOptioncode, tdCashPayindate, tdFOPayindate, lcIudsstring, lcCudsstring, tlUncatAsCateg, tnIgnoreSpan, tnClearFinBal, lnAgefilter, tnClearStockBal, lcFirmstring, tcExchangeFilter, app.gcDataString, app.gcUserid, app.gcUserPass, app.gcFinancialYear, tcDatacriteria, app.gcFirmnumber, tnBalanceMargin, tnProductgroup, tnOptimized, tcClientcode, tcBranchcode, lcXmlFileName,
                                dtxtSapn.DateTime, tnTranModeClrChk, tnIgnoreCUSA, tnaging, tnIgnoreCUSAPOA, dtxtPOADt.DateTime, p_Error, "Screen");
                        // Set only after the request is sent; from here on, Save does nothing
                        // until the flag is cleared again.
                        lRefreshedClicked = true;
                    }
                }
                catch (Exception Ex)
                {
                    this.IsLoading = false;
                    EnableDisable(true);
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Refills the dependent dates only after typed input, and only when the entered
        /// transaction date differs from the stored tdTransactiondate field by at least one whole
        /// day.
        /// </summary>
        private void dtxtTransactiondate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.TextInput)
            {
                if (dtxtTransactiondate.EditValue is DateTime && (tdTransactiondate - (DateTime)dtxtTransactiondate.EditValue).Days != 0)
                    FillDates();
            }
        }
        /// <summary>
        /// Pressing Space opens the exchange drop-down so it can be used from the keyboard.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }
        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }
        /// <summary>
        /// Repeats the T+2 cash pay-in checks as soon as the date is typed. It only warns and
        /// leaves the value in place; the double-click checks it again before any request.
        /// </summary>
        private void dtxtCashPayindate_LostFocus(object sender, ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == UpdateEditorSource.TextInput)
                {
                    // Parse failures from either date are logged by the catch rather than shown to
                    // the user.
                    DateTime tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime tdCashPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if ((tdCashPayindate - tdTransactiondate).Days <= 0)
                    {
                        MessageHelper.Show("Cash Pay-in Date can not be less than or equal to Transaction Date");
                        return;
                    }
                    if ((tdCashPayindate - tdTransactiondate).Days <= 1)
                    {
                        MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                        return;
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The zoom hint is shown only once the grid has data.
        /// </summary>
        private void grdMarRiskMonitor_MouseMove(object sender, MouseEventArgs e)
        {
            if (this.grdMarRiskMonitor.ItemsSource != null)
            {
                this.grdMarRiskMonitor.SetToolTip("Double Click to Zoom Details");
            }
        }
        /// <summary>
        /// Disables manual exchange choice but keeps the current selection, which the double-click
        /// still reads.
        /// </summary>
        private void nchkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExchange.IsChecked == true)
            {
                this.ccboExchange.IsEnabled = false;
            }
        }
        private void nchkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExchange.IsChecked == false)
            {
                this.ccboExchange.IsEnabled = true;
            }
        }
        /// <summary>
        /// Selects every firm and locks the combo; unchecking only unlocks it and leaves all firms
        /// selected.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == true)
            {
                this.ccboFirmnumber.IsEnabled = false;
                this.ccboFirmnumber.SelectAll();
            }
        }
        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                this.ccboFirmnumber.IsEnabled = true;
            }
        }
        #endregion

        #region IBaseControl Members
        /// <summary>
        /// The title follows the same tcOption test that picks the grid and history entry elsewhere
        /// in this class.
        /// </summary>
        public string GetTitle()
        {
            if (tcOption.Equals("brMultiFirmC453"))            
            return  "Risk Factors";
            else            
            return "Margin Funding Risk Monitoring Report";
        }

        /// <summary>
        /// The transaction date editor receives focus by default, since every request starts from
        /// that date.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.dtxtTransactiondate; }
        }
        #endregion
    }
}
