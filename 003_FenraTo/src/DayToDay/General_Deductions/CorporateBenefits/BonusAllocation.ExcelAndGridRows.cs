/*
 * The code on this page exports the allocation result grid to Excel, switches the inputs and
 * toolbar buttons on and off, starts the master-details load, manages rows in the scrip detail
 * grid, and requests settlement details for the transaction date. ExcelClick locks the page, logs
 * the option use, and builds a sheet name and multi-line subheading that depend on tcOption. It
 * then exports grConBonusAllocated and unlocks the page. FillDetails and CallSettlementDetails
 * only start asynchronous service calls and leave IsLoading true, so the handlers registered on
 * those clients carry on from there. ShouldCreateNewRow decides from the key and the focus
 * position whether CreateRow should append a blank row, and CheckValidation checks a row's cells
 * in a fixed order.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using System.Data.OleDb;

using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid;

using TalteTra;
using DevExpress.Xpf.Core;
using Model;
using FenraTo.DayToDay;




namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    /// <summary>
    /// Interaction logic for Bonus Allocation page
    /// </summary>
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        #region Exceltoolbar&Enabledisable
        /// <summary>
        /// The page is locked before the export and unlocked afterwards, whether the export
        /// succeeds or throws. In both cases the toolbar ends with Excel, Save and ClearAll enabled
        /// and ReLoad and Import disabled.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                EnableDisableControl(false);
                IsLoading = true;
                // The arguments are refresh, excel, save, clear and import, so passing all false
                // leaves no toolbar button usable while the export runs.
                EnableDisablebuttons(false, false, false, false, false);
                string loSubHead = string.Empty;
                string lcSheetname = string.Empty; string lcReportheader = string.Empty;

               // Service to record user access
                #region Event Log
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Each known option ID sends one access record with its option number.
                // brCorporateB1560 has a subheading branch below but no log call here.
                if (tcOption.Equals("brCorporateB2519")) // Option ID 
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Liquid Bees Allocation - Excel Click", 2519, null);
                if (tcOption.Equals("brCorporateB1306")) // Option ID 
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Bonus Allocation - Excel Click", 1306, null);
                if (tcOption.Equals("brCorporateB1308")) // Option ID 
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Right Allocation - Excel Click", 1308, null);
                if (tcOption.Equals("brCorporateB1310")) // Option ID 
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Split Shares - Excel Click", 1310, null);
                #endregion

                // Each branch uses the same text for the sheet name and the report header. If
                // tcOption matches no branch, both names and loSubHead stay empty strings and the
                // export still runs.
                if (tcOption.Equals("brCorporateB1306")) // Option ID 
                {
                    lcSheetname = "BonusAllocat"; lcReportheader = "BonusAllocat";
                    loSubHead = "";
                    // Each subheading line ends with "\r\n |". For example, the financial year
                    // fills the first line, and the scrip lookup's display text and the scrip name
                    // box fill the second.
                    loSubHead = string.Format(" Bonus Allocation for the Financial Year : {0}      \r\n |", CurrentCompany.FinancialYear);
                    loSubHead += string.Format(" Scrip Code : {0}         Scrip Name : {1}         \r\n |", leScrip.DisplayText, ctxtScripName.Text);
                    loSubHead += string.Format(" Date Upto  : {0}         Ratio  {1} : {2}  \r\n |", dtxtDate.DisplayText, ntxtBonusRatio.Text, ntxtBonusRatio2.Text);
                }
                else if (tcOption.Equals("brCorporateB1308")) // Option ID 
                {
                    lcSheetname = "RightsAllocat"; lcReportheader = "RightsAllocat";
                    loSubHead = "";
                    loSubHead = string.Format(" Rights Allocation for the Financial Year : {0}      \r\n |", CurrentCompany.FinancialYear);
                    loSubHead += string.Format(" Scrip Code : {0}         Scrip Name : {1}         \r\n |", leScrip.DisplayText, ctxtScripName.Text);
                    loSubHead += string.Format(" Date Upto  : {0}         Ratio  {1} : {2}  \r\n |", dtxtDate.DisplayText, ntxtBonusRatio.Text, ntxtBonusRatio2.Text);
                }
                else if (tcOption.Equals("brCorporateB1310")) // Option ID 
                {
                    lcSheetname = "SplitSharesAllocat"; lcReportheader = "SplitSharesAllocat";
                    loSubHead = "";
                    loSubHead = string.Format(" Split Shares Allocation for the Financial Year : {0}      \r\n |", CurrentCompany.FinancialYear);
                    loSubHead += string.Format(" Scrip Code : {0}             Scrip Name : {1}         \r\n |", leScrip.DisplayText, ctxtScripName.Text);
                    // Split shares adds a line for the new scrip code and name, so its subheading
                    // has four lines instead of three.
                    loSubHead += string.Format(" New Scrip Code : {0}         New Scrip Name : {1}         \r\n |", ctxtNewScripCode.Text, ctxtNewScripName.Text);
                    loSubHead += string.Format(" Date Upto  : {0}             Ratio  {1} : {2}  \r\n |", dtxtDate.DisplayText, ntxtBonusRatio.Text, ntxtBonusRatio2.Text);
                }
                else if (tcOption.Equals("brCorporateB1560")) // Option ID 
                {
                    lcSheetname = "ScripDemerger"; lcReportheader = "ScripDemerger";
                    loSubHead = "";
                    loSubHead = string.Format(" Scrip Demerging for the Financial Year : {0}      \r\n |", CurrentCompany.FinancialYear);
                    loSubHead += string.Format(" Scrip Code : {0}         Scrip Name : {1}         \r\n |", leScrip.DisplayText, ctxtScripName.Text);
                    // Demerger and LiquidBees have no ratio line, only the financial year, the
                    // scrip and the date.
                    loSubHead += string.Format(" Date Upto  : {0}         \r\n |", dtxtDate.DisplayText);
                }
                else if (tcOption.Equals("brCorporateB2519")) // Option ID 
                {
                    lcSheetname = "LiquidBees"; lcReportheader = "LiquidBees";
                    loSubHead = "";
                    loSubHead = string.Format(" LiquidBees for the Financial Year : {0}      \r\n |", CurrentCompany.FinancialYear);
                    loSubHead += string.Format(" Scrip Code : {0}         Scrip Name : {1}         \r\n |", leScrip.DisplayText, ctxtScripName.Text);
                    loSubHead += string.Format(" Date Upto  : {0}         \r\n |", dtxtDate.DisplayText);
                }

                // Besides the grid and the texts built above, the export receives
                // CurrentCompany.Telnofen, two empty strings and AppResources.XLVersion. The
                // message it returns is shown only when it is not blank.
                string lcMessage = ExportToExcel.ExportDataGrid(grConBonusAllocated, lcReportheader.ToString(), lcSheetname.ToString(), loSubHead, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcMessage))
                {
                    MessageHelper.Show(lcMessage, "Export Done", "");
                }

                // Restores the page after a finished export, with the same button set that the
                // catch block uses.
                IsLoading = false;
                EnableDisableControl(true);
                EnableDisablebuttons(false, true, true, true, false);
                loSubHead = null;
            }
            catch (Exception ex)
            {
                // On failure the error is written to the error log together with the method name,
                // and no message is shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(true);
                EnableDisablebuttons(false, true, true, true, false);
            }
        }

        /// <summary>
        /// The inputs common to every option follow lbEnable first, then the option-specific ones
        /// do. Dependent fields such as bonus rate, POA book type and date, and pool start and end
        /// dates change only when their checkbox is ticked; otherwise they keep whatever state they
        /// already had.
        /// </summary>
        private void EnableDisableControl(bool lbEnable)
        {
            dtTransactionDate.IsEnabled = navCrudOK.IsEnabled = cboExchangeBooktype.IsEnabled = dtTransactionDate.IsEnabled = leScrip.IsEnabled = ntxtBonusRatio.IsEnabled = ntxtBonusRatio2.IsEnabled = cboTransBooktype.IsEnabled = ctxtOfficeAccount.IsEnabled = dtxtDate.IsEnabled = lbEnable;
            // Grid editing follows the page's own IsEnabled, not lbEnable, so disabling the inputs
            // for an export does not by itself turn off editing in grConDpDetails.
            grConDpDetails.View.AllowEditing = this.IsEnabled;

            if (tcOption.Equals("brCorporateB1306"))
            {
                chkonlyPOAstock.IsEnabled = chkPoolac.IsEnabled = chkPOAstock.IsEnabled = chkAllocatebyQty.IsEnabled = lbEnable;
                if (chkAllocatebyQty.IsChecked == true) { ntxtBonusRate.IsEnabled = lbEnable; }
                if (chkPOAstock.IsChecked == true) { cboPOATransBooktype.IsEnabled = dtPOADate.IsEnabled = lbEnable; }
                if (chkPoolac.IsChecked == true) { dtStartDate.IsEnabled = dtEndDate.IsEnabled = lbEnable; }
            }
            else if (tcOption.Equals("brCorporateB1308")) { ntxtRightsRate.IsEnabled = lbEnable; if (chkPOAstock.IsChecked == true) { cboPOATransBooktype.IsEnabled = dtPOADate.IsEnabled = lbEnable; } }
            else if (tcOption.Equals("brCorporateB1310")) { ctxtNewScripCode.IsEnabled = nchkAvoidfrac.IsEnabled = ctxtOfficeAccount.IsEnabled = lbEnable; if (chkPOAstock.IsChecked == true) { cboPOATransBooktype.IsEnabled = dtPOADate.IsEnabled = lbEnable; } }
            else if (tcOption.Equals("brCorporateB1560")) { nchkMainCompClose.IsEnabled = lbEnable; }
        }
        /// <summary>
        /// Each flag maps to one navCrud button.
        /// </summary>
        private void EnableDisablebuttons(bool lbRefresh, bool lbExcel, bool lbSave, bool lbClear, bool lbImport)
        {
            navCrud.EnableButton(ButtonType.ReLoad, lbRefresh);
            navCrud.EnableButton(ButtonType.Save, lbSave);
            navCrud.EnableButton(ButtonType.Excel, lbExcel);
            navCrud.EnableButton(ButtonType.ClearAll, lbClear);
            navCrud.EnableButton(ButtonType.Import, lbImport);
        }
        #endregion

        #region FillDetails
        /// <summary>
        /// A new DayToDay client is created and its completion handler attached on every call, and
        /// the request is sent with a null argument. IsLoading is cleared here only if starting the
        /// call throws.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                IsLoading = true;
                loData = ServiceFactory.CreateDayToDayClient();
                loData.getMasterdetforBonusallocCompleted += new EventHandler<FenraTo.DayToDayProxy.getMasterdetforBonusallocCompletedEventArgs>(loData_getMasterdetforBonusallocCompleted);
                loData.getMasterdetforBonusallocAsync(null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        #endregion

        #region GridDetails
        /// <summary>
        /// Tab qualifies only on the last visible row in the last visible column. Return qualifies
        /// on the last row in any of the last four visible columns; for example, with 6 visible
        /// columns, indexes 2 to 5 pass because 2 &lt; 6 - 4 is false. Any other key returns false.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            try
            {
                if ((e.Key == System.Windows.Input.Key.Tab)) { return (view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible == true && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1); }
                else if (e.Key == System.Windows.Input.Key.Return) { return (view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible == true && !(grid.CurrentColumn.VisibleIndex < view.VisibleColumns.Count - 4)); }
                else { return false; }
            }
            catch (Exception ex)
            {
                // Any exception while reading the focus, such as a missing current column, is
                // logged and treated as "no new row".
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// The checks run in order: scrip code, start ratio, end ratio, then ISIN code. The first
        /// failure shows a message pointing at that column and returns false. A single space, as
        /// CreateRow writes, counts as non-empty here.
        /// </summary>
        private bool CheckValidation(int lnFocusRowHandle)
        {
            if (string.IsNullOrEmpty((string)grConDpDetails.GetCellValue(lnFocusRowHandle, "CSCRIPCODE"))) 
            {
                MessageHelper.Show("Scrip Code Cannot be Empty", "Scrip Code Problem", true, grConDpDetails, grConDpDetails.Columns["CSCRIPCODE"]);
                return false; 
            }
            else if (Convert.ToDouble(grConDpDetails.GetCellValue(lnFocusRowHandle, "NSTARTRATIO")) <= 0) 
            { 
                MessageHelper.Show("Start Ratio cannot be Less than or Equal to Zero", "Start Ratio Problem", true, grConDpDetails, grConDpDetails.Columns["NSTARTRATIO"]);
                return false; 
            }
            else if (Convert.ToDouble(grConDpDetails.GetCellValue(lnFocusRowHandle, "NENDRATIO")) <= 0) 
            { 
                MessageHelper.Show("End Ratio cannot be Less than or Equal to Zero", "End Ratio Problem", true, grConDpDetails, grConDpDetails.Columns["NENDRATIO"]);
                return false; 
            }
            else if (string.IsNullOrEmpty((string)grConDpDetails.GetCellValue(lnFocusRowHandle, "CISINCODE"))) 
            { 
                MessageHelper.Show("ISIN Code Cannot be Empty", "ISIN Code Problem", true, grConDpDetails, grConDpDetails.Columns["CISINCODE"]);
                return false; 
            }
            return true;
        }

        private void CreateRow()
        {
            try
            {
                // The new row gets single-space texts and zero ratios, so it fails CheckValidation
                // until both ratios are set above zero.
                loScripData.Add(new Model.BonusallocationSC { CSCRIPCODE = " ", CSCRIPNAME = " ", NSTARTRATIO = 0, NENDRATIO = 0, CISINCODE = " " });
                // ItemsSource is reassigned to the same list and the edit is committed before
                // focus moves, so the grid shows the added item. For example, with 3 rows before
                // the add, the list holds 4 items and focus goes to handle 3 in the CSCRIPCODE
                // column.
                grConDpDetails.ItemsSource = loScripData;
                grConDpDetails.View.CommitEditing();
                grVwDpDetails.MoveLastRow();
                grConDpDetails.CurrentColumn = grConDpDetails.Columns["CSCRIPCODE"];
                grVwDpDetails.FocusedRowHandle = loScripData.Count() - 1;
            }
            catch (Exception ex)
            {
                // Failures are only logged, and the grid is left in whatever state it reached.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Call Settlement Details
        private void CallSettlementDetails()
        {
            // Both bounds are inclusive, so a date equal to LDStartDate or LDEndDate passes. A
            // date outside them shows a message pointing at dtTransactionDate, and no call is
            // made.
            if (DateTime.Compare(LDStartDate, dtTransactionDate.DateTime) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTransactionDate);
                return;
            }
            else if (DateTime.Compare(dtTransactionDate.DateTime, LDEndDate) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTransactionDate);
                return;
            }

            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            // The request passes 61, two empty strings, 0 and the transaction date. IsLoading
            // stays true for the registered completion handler.
            loMainWebSrv.getSettlementmasterAsync(61, "", "", 0, dtTransactionDate.DateTime);
        }
        #endregion
    }
}
