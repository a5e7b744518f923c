/*
 * Handles the completion of the asynchronous client-control data request and turns its zipped
 * result into output. It first resets the loading UI and hides the print-option window, then
 * continues only if DeCompressor.ErrorHandle accepts the call's error. For a "Window Preview"
 * request it passes the zip to DeCompressor.UnZipFile, builds a detailed or summary report whose
 * parameters come from the on-screen selections, and opens it through ReportModel. For "Dos
 * Preview", "File" or "Printer" requests it hands the raw zip to PrintFactory with a matching
 * print mode. Any exception is written to the error log instead of being rethrown.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System.Collections.Generic;
using Microsoft.CSharp;

namespace FenraTo.QueryData.ClientwiseDetails
{
    public partial class ControlStatement : BaseControl
    {
        /// <summary>
        /// GetDosClientControlCompleted
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mDos_GetDosClientControlCompleted(object sender, FenraTo.ReportDataProxy.GetDosClientControlCompletedEventArgs e)
        {
            // Exceptions from any step below, including report-parameter lookups and date slicing,
            // end in the catch block.
            try
            {
                // The progress bar and loading flag are reset before the error check, so they are
                // cleared even when the call failed.
                prgrBar.Visibility = Visibility.Hidden;
                IsLoading = false;
                myFlipper.StartTimer();
         
                // The print-option window is hidden whatever the request type or outcome.
                wndPrintOption1.Hide();

                // Nothing more happens when ErrorHandle returns false, and in that case the
                // flipper timer started above keeps running.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "")) //added on 09th Feb 2015 for un-handled errors
                {
                    myFlipper.StopTimer();
                    // UserState picks the output path; a value matching neither branch produces no
                    // output.
                    if (e.UserState == "Window Preview")
                    {
                        #region Variable Declaration

                        string lcStatusSelection, lcOrderBy, lcIncludeSubBrokerAc, lcIgnoreDecimalPoint,
                               lcApplyCreditMarginAc, lcIncludeLogicalStocks;

                        bool lcAscending;

                        lcStatusSelection = ""; lcOrderBy = "";
                        lcIncludeSubBrokerAc = ""; lcIgnoreDecimalPoint = "";
                        lcApplyCreditMarginAc = ""; lcIncludeLogicalStocks = "";

                        #endregion

                        #region Assigning the Values

                        lcStatusSelection = cboStatusSelection.Text;

                        // Maps the ordering choice to a column name, e.g. "Code Wise" gives
                        // "CCLIENTCODE"; if no choice matches, lcOrderBy stays empty.
                        if (cboOrderDataBy.Text.Trim() == "Alphabetical")
                        {
                            lcOrderBy = "CCLIENTNAME";
                        }
                        else if (cboOrderDataBy.Text.Trim() == "Code Wise")
                        {
                            lcOrderBy = "CCLIENTCODE";
                        }
                        else if (cboOrderDataBy.Text.Trim() == "Debit-Credit")
                        {
                            lcOrderBy = "NOVERALLDRCR";
                        }

                        //Process the Zip that is sent from the WCF service.

                        var pcZipFileName = e.Result.ZipName.ToString().Trim();
                        // The zip name is read before this call and is later handed to the report
                        // as pcZipFileName.
                        DeCompressor.UnZipFile(e.Result, ".xml", false);

                        lcIgnoreDecimalPoint = "Y";

                        // A null checkbox state counts as unchecked, which gives a descending
                        // order below.
                        lcAscending = chkAscendingOrder.IsChecked.GetValueOrDefault() ? true : false;

                        string lcDosOutputType = e.p_OutputType;

                        // Each flag is an independent substring test on the combo text, so several
                        // criteria can be "Y" at once, e.g. text containing "Include Logical
                        // Stocks" sets only that flag.
                        lcIncludeSubBrokerAc = cboSelectionCriteria.Text.Contains("Ignore Sub-Broker A/c") ? "Y" : "N";

                        lcApplyCreditMarginAc = cboSelectionCriteria.Text.Contains("Apply Credit in Margin A/c") ? "Y" : "N";

                        lcIncludeLogicalStocks = cboSelectionCriteria.Text.Contains("Include Logical Stocks") ? "Y" : "N";

                        int lcStocksTillDate = cboSelectionCriteria.Text.Contains("Stocks Till Date") ? 1 : 0;

                        #endregion

                        // Declared dynamic so both report classes can use the same
                        // parameter-setting code; parameter names are resolved at runtime, not
                        // checked by the compiler.
                        dynamic lcReport;

                        // The detailed report takes six exchange labels, while the summary report
                        // below takes only four.
                        if (chkDetailedReport.IsChecked.GetValueOrDefault())
                        {
                            lcReport = new FenraTo.Web.Reports.ControlStatementReportDetl();

                            lcReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                            // A non-empty PreFinancialYear overrides the company's current
                            // financial year.
                            lcReport.Parameters["lcFinancialYear"].Value = string.IsNullOrEmpty(PreFinancialYear) ? CurrentCompany.FinancialYear : PreFinancialYear;
                            // Each exchange name is trimmed and suffixed, e.g. "ABC " becomes "ABC
                            // Dr-Cr".
                            lcReport.Parameters["lcExchange1"].Value = lcFirstexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange2"].Value = lcSecondexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange3"].Value = lcThirdexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange4"].Value = lcFourthexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange5"].Value = lcFifthexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange6"].Value = lcSixthexchange.Trim() + " Dr-Cr";
                            // Keeps the first ten characters of the editor value's string form,
                            // such as a date written dd/MM/yyyy; a shorter string throws and is
                            // caught below.
                            lcReport.Parameters["lcDateStart"].Value = ddpStartDate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcDateEnd"].Value = ddpEndDate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcDatePOA"].Value = ddpPOADate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcDateSPAN"].Value = ddpSPANDate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcIncludeSubBrokerAc"].Value = lcIncludeSubBrokerAc;
                            lcReport.Parameters["lcApplyCreditMarginAc"].Value = lcApplyCreditMarginAc;
                            lcReport.Parameters["lcIncludeLogicalStocks"].Value = lcIncludeLogicalStocks;
                            lcReport.Parameters["lcIgnoreDecimalPoint"].Value = lcIgnoreDecimalPoint;
                            lcReport.Parameters["lcStatusSelection"].Value = lcStatusSelection;
                            lcReport.Parameters["lcOrderBy"].Value = lcOrderBy;
                            // The sort direction is stored with a leading space, giving " ASC" or
                            // " DESC".
                            lcReport.Parameters["lcAscDesc"].Value = (lcAscending == true ? " ASC" : " DESC");
                            lcReport.Parameters["pcZipFileName"].Value = pcZipFileName;
                        }
                        else
                        {
                            // The summary report receives the same parameters as the detailed one,
                            // except the fifth and sixth exchange labels.
                            lcReport = new FenraTo.Web.Reports.ControlStatementReport();

                            lcReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                            lcReport.Parameters["lcFinancialYear"].Value = string.IsNullOrEmpty(PreFinancialYear) ? CurrentCompany.FinancialYear : PreFinancialYear;
                            lcReport.Parameters["lcExchange1"].Value = lcFirstexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange2"].Value = lcSecondexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange3"].Value = lcThirdexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcExchange4"].Value = lcFourthexchange.Trim() + " Dr-Cr";
                            lcReport.Parameters["lcDateStart"].Value = ddpStartDate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcDateEnd"].Value = ddpEndDate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcDatePOA"].Value = ddpPOADate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcDateSPAN"].Value = ddpSPANDate.EditValue.ToString().Substring(0, 10);
                            lcReport.Parameters["lcIncludeSubBrokerAc"].Value = lcIncludeSubBrokerAc;
                            lcReport.Parameters["lcApplyCreditMarginAc"].Value = lcApplyCreditMarginAc;
                            lcReport.Parameters["lcIncludeLogicalStocks"].Value = lcIncludeLogicalStocks;
                            lcReport.Parameters["lcIgnoreDecimalPoint"].Value = lcIgnoreDecimalPoint;
                            lcReport.Parameters["lcStatusSelection"].Value = lcStatusSelection;
                            lcReport.Parameters["lcOrderBy"].Value = lcOrderBy;
                            lcReport.Parameters["lcAscDesc"].Value = (lcAscending == true ? " ASC" : " DESC");
                            lcReport.Parameters["pcZipFileName"].Value = pcZipFileName;
                        }

                        // The configured report is handed to ReportModel along with this control
                        // and a title, and the created object is not kept.
                        new ReportModel(lcReport, this, "Control Statement");
                    }
                    else if (e.UserState == "Dos Preview" | e.UserState == "File" | e.UserState == "Printer") //if called from Print Button
                    {
                        // Repeats the same error check before printing.
                        if (DeCompressor.ErrorHandle(e.Error, "", null, "")) //added on 09th Feb 2015 for un-handled errors
                        {
                            // Maps the request type to a print mode: "File" gives 2, "Printer"
                            // gives 1, and anything else reaching here ("Dos Preview") gives 4.
                            int lcPrintMode = e.UserState == "File" ? 2 : e.UserState == "Printer" ? 1 : 4; //1 for Printer 2 for File 4 for Dos Preview
                            // The zip name and stream are passed as received; this path does not
                            // call UnZipFile.
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcPrintMode, null, true);
                        }
                    }
                }
            }
            catch (Exception ex) //handle and log the critical error 
            {
                // Logs the message, the stack trace and this method's name, after which the
                // handler returns normally.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
    }
}
