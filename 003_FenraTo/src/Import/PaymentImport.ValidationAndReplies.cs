/*
 * Reads pipe-delimited import lines and checks each one against the field layout for the current
 * import option. It then sends an uploaded file to the import service and merges the status rows
 * that come back into the rows shown in the grid. ValidateFileCheck returns the line with any
 * field problems collected in ErrorMsg, or returns null after resetting the screen when the file's
 * layout is unusable. Control runs from the uploader's completion event to PaymentImportAsync,
 * then to loWebSrv_PaymentImportCompleted, which may start a further utility-service call with its
 * own completion handler. These steps share lcOptionName, lcTotalCount, the row lists, the service
 * clients and IsLoading, and the uploader and import-service handlers detach themselves so each
 * subscription fires once.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.MainReport;
using System.Linq;
using DevExpress.Export;
using DevExpress.XtraGrid;
using DevExpress.XtraPrinting;
using System.Windows.Threading;
using System.Reflection;
using DevExpress.Xpf.Ribbon;
using System.Windows.Documents;
using FenraTo.ImportProxy;
using DevExpress.Utils;
using System.IO;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.TreeListControlGroup;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.RichEdit;
using DevExpress.Xpf.Charts.Native;
using DevExpress.XtraRichEdit;
using FenraTo.UtilityServiceProxy;
using FenraTo;
using DevExpress.Xpf.Editors;
using DevExpress.Export.Xl;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.Xpf.RichEdit.Export;
using FenraTo.LDErrorWriter;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.PdfViewer;
using System.Management;
using System.Security.Cryptography;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Core;
using System.Data;
using DevExpress.Xpf.Core.Native;

namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for PaymentImport.xaml
    /// </summary>
    public partial class PaymentImport : BaseControl
    {
        /// <summary>
        /// Checks one line of an import file for the option named by lcOptionName. When the layout
        /// is unusable (no pipe while CallImport is false, or too few fields), it shows a message,
        /// clears loading, leaves only Import enabled, blanks the five summary labels and returns
        /// null. Otherwise it returns the same line, with every field problem found appended to
        /// ErrorMsg in turn, so an empty ErrorMsg means the line passed. A null or whitespace line
        /// comes back unchanged with an empty ErrorMsg.
        /// </summary>
        private string ValidateFileCheck(string ReadLine, out string ErrorMsg)
        {
            // ErrorMsg starts empty on every call, so messages never carry over between lines. The
            // out parameter has to be assigned on all paths, including the null returns.
            ErrorMsg = string.Empty;
            if (!string.IsNullOrWhiteSpace(ReadLine))
            {
                // A line with no pipe is rejected only when CallImport is false. With CallImport
                // set, such a line skips every check below and comes back unchanged.
                if (ReadLine.IndexOf("|") < 0 && !CallImport)
                {
                    // Same label reset as clearTextBloc plus the button state (Import on, Export
                    // and Ok off). Returning null tells the caller to stop reading the file.
                    MessageHelper.Show("This is not a valid file"); IsLoading = false; BtnEnableDissable(true, false, false);
                    ntxtCorrectVouchers.Content = "";
                    ntxtTotalVouchers.Content = "";
                    ntxtVoucherCr.Content = "";
                    ntxtVoucherDr.Content = "";
                    ntxtVouchersPer.Content = "";
                    return null;
                }
                // Options not named below are still split but get no checks, so any line with a
                // pipe passes for them.
                if (ReadLine.IndexOf("|") >= 0)
                {
                    // StringSplitOptions.None keeps empty fields, so positions stay fixed. For
                    // example, "A||C" gives three fields with an empty one at index 1, which the
                    // blank checks below then catch.
                    string[] Fields = ReadLine.Split(new string[] { "|" }, StringSplitOptions.None);
                    // All four options share the 31-field minimum, but only ImportUtil746 has
                    // field-level checks in the switch below. The other three options pass on the
                    // field count alone.
                    if (lcOptionName == "ImportUtil746" | lcOptionName == "PersonalAd2071" | lcOptionName == "SEBICOMP" | lcOptionName == "ImportUtil744")
                    {
                        // Thirty-one fields means the line needs at least 30 pipe separators, as
                        // the parsers read up to field 30. Any extra trailing fields are ignored.
                        if (Fields.Length < 31)
                        {
                            MessageHelper.Show("File is not in correct format.File Length has to be 29"); IsLoading = false; BtnEnableDissable(true, false, false);
                            ntxtCorrectVouchers.Content = "";
                            ntxtTotalVouchers.Content = "";
                            ntxtVoucherCr.Content = "";
                            ntxtVoucherDr.Content = "";
                            ntxtVouchersPer.Content = "";
                            return null;
                        }
                        // The switch has a single case, so the other three options that reach this
                        // point leave ErrorMsg empty.
                        switch (lcOptionName)
                        {
                            case "ImportUtil746":
                                // Each field uses an if/else-if chain, so it adds at most one
                                // message. The blank test trims, but the length test uses the raw
                                // field, so surrounding spaces count toward the 14-character
                                // limit.
                                if (Fields[0].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Voucher Number cannot be left Blank "; }
                                else if (Fields[0].Length > 14) ErrorMsg = ErrorMsg + " Voucher Number cannot be greater then 14 Character";
                                // The date checks look only at shape: "05/03/2024" passes, and
                                // "5/3/2024" fails because index 2 is '3'. "05/03/24" passes both
                                // slash tests and then fails the length test at 8 characters. The
                                // Length < 6 test runs first so that Substring(5,1) cannot read
                                // past the end, and day and month are never checked for range.
                                if (Fields[1].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Voucher Date cannot be left Blank"; }
                                else if (Fields[1].Trim().Length < 6 || Fields[1].Trim().Substring(2, 1) != "/") { ErrorMsg = ErrorMsg + " Voucher Date should be in dd/MM/yyyy Format"; }
                                else if (Fields[1].Trim().Substring(5, 1) != "/") { ErrorMsg = ErrorMsg + " Voucher Date should be in dd/MM/yyyy Format"; }
                                else if (Fields[1].Trim().Length < 10) { ErrorMsg = ErrorMsg + " Voucher Date length should not be less then 10 Characters"; }
                                else if (Fields[1].Trim().Length > 10) { ErrorMsg = ErrorMsg + " Voucher Date length should not be greater then 10 Characters"; }
                                if (Fields[2].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Bank Code cannot be left Blank"; }
                                else if (Fields[2].Length > 10) ErrorMsg = ErrorMsg + " Bank code cannot be greater then 10 Character";
                                if (Fields[3].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Exchange cannot be left Blank"; }
                                else if (Fields[3].Length > 4) ErrorMsg = ErrorMsg + " Exchange code cannot be greater then 4 Character";
                                if (Fields[4].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Branch Code cannot be left Blank"; }
                                else if (Fields[4].Length > 4) ErrorMsg = ErrorMsg + " Branch code cannot be greater then 4 Character";
                                // Amount length is measured after trimming, so padding spaces do
                                // not count. The contents are not checked as numeric.
                                if (Fields[6].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Amount cannot be left Blank"; }
                                else if (Fields[6].Trim().Length > 15) ErrorMsg = ErrorMsg + " Amount cannot be greater then 14 Character";
                                // The indicator must trim to exactly "Cr". "Dr" or "cr" adds the
                                // position-8 message, so this option accepts credit lines only.
                                if (Fields[7].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Debit/Credit Indicator cannot be left Blank"; }
                                else if (Fields[7].Length > 2) ErrorMsg = ErrorMsg + " Debit/ Credit cannot be greater then 2 Character";
                                else if (Fields[7].Trim() != "Cr") ErrorMsg = ErrorMsg + " 8 Position in the file has to be Cr. ";
                                // With the raw length at most 1 and the trimmed value non-empty,
                                // the field is a single character, and the only passing value is
                                // "N".
                                if (Fields[8].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Contra Entry cannot be left Blank"; }
                                else if (Fields[8].Length > 1) ErrorMsg = ErrorMsg + " Contra Entry cannot be greater then 1 Character";
                                else if (Fields[8].Trim() != "N") ErrorMsg = ErrorMsg + " 9 Position in the file has to be N";
                                if (Fields[9].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Receiver Client Code cannot be left Blank"; }
                                else if (Fields[9].Length > 10) ErrorMsg = ErrorMsg + " Receiver Client Code cannot be greater then 10 Character";
                                if (Fields[10].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Fund Amount cannot be left Blank"; }
                                else if (Fields[10].Trim().Length > 15) ErrorMsg = ErrorMsg + " Amount cannot be greater then 14 Character";
                                if (Fields[11].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Debit/Credit Indicator cannot be left Blank"; }
                                else if (Fields[11].Length > 2) ErrorMsg = ErrorMsg + " Debit/ Credit Indicaor cannot be greater then 2 Character";
                                // Field 17 is checked only for presence and for at most 8 raw
                                // characters. The zero-or-yyyymmdd rule quoted in the message is
                                // not enforced.
                                if (Fields[16].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " 17 position Bank Reconciliation cannot be left Blank. It has to be either Zero or date in format yyyymmdd"; }
                                else if (Fields[16].Length > 8) ErrorMsg = ErrorMsg + "  17 position Bank Reconciliation cannot be greater then 8 Character";
                                // The field must be one non-blank character to get this far, so
                                // the Contains tests accept only "0" or "1".
                                if (Fields[22].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " 23 Position Cheque Bounce Status cannot be left Blank. 0/1 "; }
                                else if (Fields[22].Length > 1) ErrorMsg = ErrorMsg + " 23 Position cheque Bounce cannot be greater then 1 Character";
                                else if (!Fields[22].Contains("0") && !Fields[22].Contains("1")) ErrorMsg = ErrorMsg + " 23 Position Cheque Bounce should contain only 0(Normal Entry) / 1 (Cheque Bounce Value)";
                                // Indices 5, 12 to 15, 17 to 21, 23, and 25 onward are never
                                // checked for this option.
                                if (Fields[24].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " 25 Position Product Indicator cannot be left Blank. Default has to be 0"; }
                                else if (Fields[24].Length > 3) ErrorMsg = ErrorMsg + " 25 Position Product Indicator cannot be greater then 3 Character";
                                break;
                        }
                    }
                    else if (lcOptionName == "ImportUtil742")
                    {
                        // Seventeen fields means indices 0 to 16, which is the highest index read
                        // below.
                        if (Fields.Length < 17)
                        {
                            MessageHelper.Show("File is not in correct format"); IsLoading = false; BtnEnableDissable(true, false, false);
                            ntxtCorrectVouchers.Content = "";
                            ntxtTotalVouchers.Content = "";
                            ntxtVoucherCr.Content = "";
                            ntxtVoucherDr.Content = "";
                            ntxtVouchersPer.Content = "";
                            return null;
                        }
                        if (Fields[0].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Journal Voucher Number cannot be left Blank "; }
                        else if (Fields[0].Length > 14) ErrorMsg = ErrorMsg + " Journal Voucher Number cannot be greater then 14 Character";
                        if (Fields[1].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Voucher Date cannot be left Blank"; }
                        else if (Fields[1].Trim().Length < 6 || Fields[1].Trim().Substring(2, 1) != "/") { ErrorMsg = ErrorMsg + " Voucher Date should be in dd/MM/yyyy Format"; }
                        else if (Fields[1].Trim().Substring(5, 1) != "/") { ErrorMsg = ErrorMsg + " Voucher Date should be in dd/MM/yyyy Format"; }
                        else if (Fields[1].Trim().Length < 10) { ErrorMsg = ErrorMsg + " Voucher Date length should not be less then 10 Characters"; }
                        else if (Fields[1].Trim().Length > 10) { ErrorMsg = ErrorMsg + " Voucher Date length should not be greater then 10 Characters"; }
                        if (Fields[2].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Exchange cannot be left Blank"; }
                        else if (Fields[2].Length > 4) ErrorMsg = ErrorMsg + " Exchange code cannot be greater then 4 Character";
                        // The flag is compared untrimmed and case-sensitively, before its own
                        // checks further down. Only an exact "Y" makes indices 3 and 4 required,
                        // so "y" or "N" leaves both unchecked.
                        if (Fields[6] == "Y")
                        {
                            if (Fields[3].Trim() == string.Empty) { ErrorMsg = ErrorMsg + "Since Special JV is Marked as Y in 7th Position. Vallan Number cannot be left Blank."; }
                            else if (Fields[3].Length > 7) ErrorMsg = ErrorMsg + " Vallan Number cannot be greater then 7 Character";
                        }
                        if (Fields[6] == "Y")
                        {
                            if (Fields[4].Trim() == string.Empty) { ErrorMsg = ErrorMsg + "Since Special JV is Marked as Y in 7th Position. BookType cannot be left Blank."; }
                            else if (Fields[4].Length > 15) ErrorMsg = ErrorMsg + "BookType cannot be greater then 15 Character";
                        }

                        if (Fields[5].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Branch Code cannot be left Blank"; }
                        else if (Fields[5].Length > 4) ErrorMsg = ErrorMsg + " Branch Code cannot be greater then 4 Character";
                        // Only presence and length are checked here, so any single character
                        // passes, not just Y or N.
                        if (Fields[6].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Special JV cannot be left Blank. It has to be either Y/N"; }
                        else if (Fields[6].Length > 1) ErrorMsg = ErrorMsg + " Special JV cannot be greater then 1 Character";
                        if (Fields[7].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Client Code cannot be left Blank"; }
                        else if (Fields[7].Length > 10) ErrorMsg = ErrorMsg + " Client Code cannot be greater then 10 Character";
                        if (Fields[8].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Amount cannot be left Blank"; }
                        else if (Fields[8].Trim().Length > 15) ErrorMsg = ErrorMsg + " Amount cannot be greater then 14 Character";
                        if (Fields[9].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Debit/Credit Indicator cannot be left Blank"; }
                        else if (Fields[9].Length > 2) ErrorMsg = ErrorMsg + " Debit/ Credit Indicaor cannot be greater then 2 Character";
                        if (lcOptionName != "ImportUtil742")
                        {
                            if (Fields[14].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Entry Indicator cannot be left Blank"; }
                            else if (Fields[14].Length > 2) ErrorMsg = ErrorMsg + " Entry Indicator cannot be greater then 2 Character";
                            else if (Fields[14].Trim() == "1") ErrorMsg = ErrorMsg + " Entry Indicator cannot be left Blank";
                        }
                        // Product and sub-product codes at indices 15 and 16 are each limited to 3
                        // raw characters. Indices 10 to 14 get no effective checks for this
                        // option.
                        if (Fields[15].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Product Code cannot be left Blank"; }
                        else if (Fields[15].Length > 3) ErrorMsg = ErrorMsg + " Product Code cannot be greater then 3 Character";
                        if (Fields[16].Trim() == string.Empty) { ErrorMsg = ErrorMsg + " Sub Product Code cannot be left Blank"; }
                        else if (Fields[16].Length > 3) ErrorMsg = ErrorMsg + " Sub Product Code cannot be greater then 3 Character";

                    }
                    else if (lcOptionName == "RecReqMIS")
                    {
                        // RecReqMIS needs at least 6 fields and nothing else, so ErrorMsg always
                        // stays empty for it.
                        if (Fields.Length < 6)
                        {
                            MessageHelper.Show("File is not in correct format"); IsLoading = false; BtnEnableDissable(true, false, false);
                            ntxtCorrectVouchers.Content = "";
                            ntxtTotalVouchers.Content = "";
                            ntxtVoucherCr.Content = "";
                            ntxtVoucherDr.Content = "";
                            ntxtVouchersPer.Content = "";
                            return null;
                        }
                    }
                }
            }
            // Reached for every line not rejected above, including lines that collected field
            // errors. The caller must inspect ErrorMsg to tell these apart from clean lines.
            return ReadLine; // return valid line
        }

        /// <summary>
        /// Sets the enabled state of the Import, Export to Excel and Ok buttons on navCrud. The
        /// rejection paths pass (true, false, false) so the user can choose another file.
        /// </summary>
        private void BtnEnableDissable(bool Import, bool ExportToExcel, bool Ok)
        {
            navCrud.EnableButton(ButtonType.Import, Import);
            navCrud.EnableButton(ButtonType.ExportToExcel, ExportToExcel);
            navCrud.EnableButton(ButtonType.Ok, Ok);
        }

        /// <summary>
        /// Blanks the same five summary labels that the rejection branches of ValidateFileCheck
        /// clear.
        /// </summary>
        private void clearTextBloc()
        {
            ntxtTotalVouchers.Content = string.Empty;
            ntxtCorrectVouchers.Content = string.Empty;
            ntxtVouchersPer.Content = string.Empty;
            ntxtVoucherDr.Content = string.Empty;
            ntxtVoucherCr.Content = string.Empty;
        }

        /// <summary>
        /// Shows leftover status rows in the error grid and switches to its tab. An empty list
        /// leaves the grid's previous ItemsSource and the selected tab as they were.
        /// </summary>
        private void ErrorLog(List<SCRptstatus> _SCRptstatus)
        {
            // A null list would throw here. Callers pass the temp list that was built fresh for
            // the current reply.
            if (_SCRptstatus.Count > 0)
            {
                grdErrorImport.ItemsSource = _SCRptstatus;
                tbiPayImportII.IsSelected = true;
            }
        }

        /// <summary>
        /// Runs when the uploader finishes a file. For an uploaded item it picks the option name to
        /// send and starts PaymentImportAsync with the item's name plus the file names, XML file
        /// and flags held by the control. The reply arrives in loWebSrv_PaymentImportCompleted.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // The handler is detached first, so one upload produces one service call even if the
            // event fires again. Whatever starts the next upload must subscribe again.
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                // Compares the state's string form. Any other state does nothing, and neither
                // IsLoading nor the buttons are reset on that path.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    string option = lcOptionName;
                    // For ImportUtil742 with lcAddOpt set to "DpChargesZoom", the service receives
                    // "DpChargesZoom" instead. lcOptionName itself is unchanged, so the reply is
                    // still handled as ImportUtil742.
                    if (!string.IsNullOrWhiteSpace(lcAddOpt) && lcAddOpt == "DpChargesZoom" && lcOptionName == "ImportUtil742") { option = "DpChargesZoom"; }
                    // A new client is made for each upload, and the completion handler is attached
                    // before the async call starts.
                    loWebSrv = ServiceFactory.CreateImportClient();
                    loWebSrv.PaymentImportCompleted += new EventHandler<PaymentImportCompletedEventArgs>(loWebSrv_PaymentImportCompleted);
                    loWebSrv.PaymentImportAsync(e.ItemInfo.Name, option, lcFileName, icmainfilename, tcPayXmlFile, tlReversepayment, lbFileterd);
                }
            }
            catch (Exception ex)
            {
                // Only the Ok button is restored on failure. For RecReqMIS it follows
                // lOptionEnable; for every other option it is enabled.
                navCrud.EnableButton(ButtonType.Ok, lcOptionName == "RecReqMIS" ? lOptionEnable : true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the import service's reply. It resets loading and the buttons and unpacks the
        /// returned status rows. For each selected grid row with a matching voucher number it
        /// writes that row's description into the status, then shows the leftover rows in the error
        /// grid and updates the correct-count and percentage labels. Finally it either reports
        /// errors or starts a follow-up step chosen by lcOptionName.
        /// </summary>
        void loWebSrv_PaymentImportCompleted(object sender, PaymentImportCompletedEventArgs e)
        {
            try
            {
                // Detaches itself, so a later call on the same client does not run this handler
                // twice.
                loWebSrv.PaymentImportCompleted -= new EventHandler<PaymentImportCompletedEventArgs>(loWebSrv_PaymentImportCompleted);
                IsLoading = false;
                string lcCOrrectCount = string.Empty;
                int nError = 0;
                // Order matters here. Ok is enabled first, then BtnEnableDissable turns it off
                // again unless sebiflag is true. So Ok ends up enabled only when sebiflag is true,
                // and for RecReqMIS it then follows lOptionEnable.
                navCrud.EnableButton(ButtonType.Ok, lcOptionName == "RecReqMIS" ? lOptionEnable : true);
                if (!sebiflag)
                {
                    BtnEnableDissable(true, true, false);
                }
                // Reset before unpacking, so if the call failed the list stays empty.
                _SCRptstatus = new List<SCRptstatus>();
                // Nothing below runs unless ErrorHandle returns true for e.Error. The loading and
                // button changes above still apply either way.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // These three options only bind the returned rows to the signature grid and
                    // show the saved message. The message appears whatever Execute returns, and no
                    // counts or error grid are updated.
                    if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
                    {
                        _SCRptstatusTemp = new List<SCRptstatus>();
                        DeCompressor.Execute(e.Result, out _SCRptstatus);
                        grdSign.ItemsSource = _SCRptstatus;
                        MessageHelper.Show("Voucher Images Saved Successfully. Please check the satus");
                    }
                    else
                        if (DeCompressor.Execute(e.Result, out _SCRptstatus))
                        {
                            // Holds the leftover status rows for the error grid and is rebuilt on
                            // every reply.
                            _SCRptstatusTemp = new List<SCRptstatus>();
                            // A zero batch number in the reply keeps the value from an earlier
                            // reply.
                            if (e.nBatchNo != 0) { nBatchNo = e.nBatchNo; }
                            switch (lcOptionName)
                            {
                                case "ImportUtil746":
                                case "PersonalAd2071":
                                case "SEBICOMP":
                                case "Finacle_PaymentImport":
                                    // Only SEBICOMP shows the batch number, and only when it is
                                    // positive.
                                    if (lcOptionName == "SEBICOMP" && nBatchNo > 0) { MessageHelper.Show("Auto Payment Batch No is : " + nBatchNo); }
                                    // Every status row is compared with every payment row, so the
                                    // work grows with the product of the two counts.
                                    foreach (SCRptstatus lc in _SCRptstatus)
                                    {
                                        foreach (SCPaymentImport lc1 in _SCPaymentImport)
                                        {
                                            // The single & evaluates both sides, so CDESCRIPTION
                                            // is always read. A status row with a null description
                                            // never matches.
                                            if (lc1.icvoucherno == lc.CVOUCHERNUMBER & lc.CDESCRIPTION != null)
                                            {
                                                // Only selected rows not yet updated take a
                                                // description, so each grid row keeps the first
                                                // matching description it meets. One status row can
                                                // still mark several grid rows that share its
                                                // voucher number, and "~" is appended to every
                                                // description written.
                                                if (lc1.inSelected == 1 && lc1.SourceUpdated == false)
                                                {
                                                    lc1.icstatus = lc.CDESCRIPTION + "~";
                                                    lc1.SourceUpdated = true;
                                                    lc.SourceUpdate = true;
                                                }
                                            }
                                            // This sits in the inner loop, so one failed status
                                            // row adds one for every payment row. Only whether
                                            // nError is zero is used later, and with an empty
                                            // payment list it stays 0.
                                            if (lc.NSUCCESS == 0) nError++;
                                        }
                                    }
                                    // Keeps the status rows that matched no selected row, whether
                                    // they succeeded or not. These are what count as errors below.
                                    _SCRptstatus = _SCRptstatus.Where(x => x.SourceUpdate == false).ToList();
                                    if (_SCRptstatus.Count > 0)
                                    {
                                        foreach (SCRptstatus lc in _SCRptstatus)
                                        {
                                            // Copies each leftover into a display row, with
                                            // CSUCCESS "Y" when NSUCCESS is 1 and "N" otherwise.
                                            _SCRptstatusTemp.Add(new SCRptstatus() { CVOUCHERNUMBER = lc.CVOUCHERNUMBER, CDESCRIPTION = lc.CDESCRIPTION, CVALUE = lc.CVALUE, CSUCCESS = lc.NSUCCESS == 1 ? "Y" : "N" });
                                        }
                                    }
                                    // The error count is the number of distinct voucher numbers
                                    // among the leftovers. For example, rows for V1, V1 and V2
                                    // count as 2.
                                    lcErrorCount = _SCRptstatus.GroupBy(x => x.CVOUCHERNUMBER).Count().ToString();
                                    // lcTotalCount must hold an integer string. With a total of 50
                                    // and 3 errors, the correct count is 47.
                                    lcCOrrectCount = Convert.ToString(Convert.ToInt32(lcTotalCount) - Convert.ToInt32(lcErrorCount));
                                    ntxtCorrectVouchers.Content = lcCOrrectCount;
                                    // The percentage uses integer division and rounds down: 47 *
                                    // 100 / 50 = 94, and 7 of 9 gives 700 / 9 = 77. A total of
                                    // zero throws DivideByZeroException, which the outer catch
                                    // logs.
                                    ntxtVouchersPer.Content = Convert.ToString(Convert.ToInt32(lcCOrrectCount) * 100 / Convert.ToInt32(lcTotalCount));
                                    // Setting ItemsSource to null first forces the grid to rebind
                                    // the same list, so the updated status values appear.
                                    grdPaymentImport.ItemsSource = null;
                                    grdPaymentImport.ItemsSource = _SCPaymentImport;
                                    ErrorLog(_SCRptstatusTemp);
                                    break;
                                case "brDalvezoRe2636":
                                case "ImportUtil744":
                                case "Finacle_ReceiptImport":
                                    // Same matching as the payment cases, but against the receipt
                                    // rows using icVoucherNo and icStatus.
                                    foreach (SCRptstatus lc in _SCRptstatus)
                                    {
                                        foreach (ScReciptImport lc1 in _ScReciptImport)
                                        {
                                            if (lc1.icVoucherNo == lc.CVOUCHERNUMBER & lc.CDESCRIPTION != null)
                                            {
                                                if (lc1.inSelected == 1 && lc1.SourceUpdated == false)
                                                {
                                                    lc1.icStatus = lc.CDESCRIPTION + "~";
                                                    lc.SourceUpdate = true;
                                                    lc1.SourceUpdated = true;
                                                }
                                            }
                                            if (lc.NSUCCESS == 0) nError++;
                                        }
                                    }
                                    _SCRptstatus = _SCRptstatus.Where(x => x.SourceUpdate == false).ToList();
                                    if (_SCRptstatus.Count > 0)
                                    {
                                        foreach (SCRptstatus lc in _SCRptstatus)
                                        {
                                            _SCRptstatusTemp.Add(new SCRptstatus() { CVOUCHERNUMBER = lc.CVOUCHERNUMBER, CDESCRIPTION = lc.CDESCRIPTION, CVALUE = lc.CVALUE, CSUCCESS = lc.NSUCCESS == 1 ? "Y" : "N" });
                                        }
                                    }
                                    lcErrorCount = _SCRptstatus.GroupBy(x => x.CVOUCHERNUMBER).Count().ToString();
                                    lcCOrrectCount = Convert.ToString(Convert.ToInt32(lcTotalCount) - Convert.ToInt32(lcErrorCount));
                                    ntxtCorrectVouchers.Content = lcCOrrectCount;
                                    ntxtVouchersPer.Content = Convert.ToString(Convert.ToInt32(lcCOrrectCount) * 100 / Convert.ToInt32(lcTotalCount));
                                    grdPaymentImport.ItemsSource = null;
                                    grdPaymentImport.ItemsSource = _ScReciptImport;
                                    ErrorLog(_SCRptstatusTemp);
                                    // When charges apply for ImportUtil744, a JV tab is opened
                                    // from the receipt rows. Then the error grid is cleared and
                                    // the main grid is bound to a new empty list, replacing the
                                    // bindings made just above.
                                    if (lcOptionName == "ImportUtil744" && tlApplyCharges)
                                    {
                                        PrintingCharges mail = new PrintingCharges("JvforAtomBank", _ScReciptImport); AddTabItem(mail, "JV Import");
                                        List<ScJvImport> JVcharges = new List<ScJvImport>();
                                        grdErrorImport.ItemsSource = null; grdPaymentImport.ItemsSource = JVcharges;
                                    }
                                    break;
                                case "ImportUtil742":
                                case "brDalvezoRe2636_JV":
                                case "PrintingCharges_JV":
                                    // Same matching again, this time against the JV rows.
                                    foreach (SCRptstatus lc in _SCRptstatus)
                                    {
                                        foreach (ScJvImport lc1 in _ScJvImport)
                                        {
                                            if (lc1.icvoucherno == lc.CVOUCHERNUMBER & lc.CDESCRIPTION != null)
                                            {
                                                if (lc1.inSelected == 1 && lc1.SourceUpdated == false)
                                                {
                                                    lc1.icstatus = lc.CDESCRIPTION + "~";
                                                    lc.SourceUpdate = true;
                                                    lc1.SourceUpdated = true;
                                                }
                                            }
                                            if (lc.NSUCCESS == 0) nError++;
                                        }
                                    }
                                    _SCRptstatus = _SCRptstatus.Where(x => x.SourceUpdate == false).ToList();
                                    if (_SCRptstatus.Count > 0)
                                    {
                                        foreach (SCRptstatus lc in _SCRptstatus)
                                        {
                                            _SCRptstatusTemp.Add(new SCRptstatus() { CVOUCHERNUMBER = lc.CVOUCHERNUMBER, CDESCRIPTION = lc.CDESCRIPTION, CVALUE = lc.CVALUE, CSUCCESS = lc.NSUCCESS == 1 ? "Y" : "N" });
                                        }
                                    }
                                    lcErrorCount = _SCRptstatus.GroupBy(x => x.CVOUCHERNUMBER).Count().ToString();
                                    lcCOrrectCount = Convert.ToString(Convert.ToInt32(lcTotalCount) - Convert.ToInt32(lcErrorCount));
                                    ntxtCorrectVouchers.Content = lcCOrrectCount;
                                    ntxtVouchersPer.Content = Convert.ToString(Convert.ToInt32(lcCOrrectCount) * 100 / Convert.ToInt32(lcTotalCount));
                                    grdPaymentImport.ItemsSource = null;
                                    grdPaymentImport.ItemsSource = _ScJvImport;
                                    ErrorLog(_SCRptstatusTemp);
                                    break;
                            }
                            // Any failed status row, matched or not, sends the user to the status
                            // column and skips every follow-up below. Options with no case in the
                            // switch keep nError at 0 and take the success path.
                            if (nError > 0)
                            {
                                MessageHelper.Show(OptionName + " Voucher Entry Not Updated. Please Check Status Column for particular Entries", "Error Data");
                            }
                            else
                            {
                                // For brDalvezoRe2636 the reversal payment request update runs
                                // only when the user confirms.
                                if (lcOptionName == "brDalvezoRe2636")
                                {
                                    ErrorWindow.Result loRes;
                                    // The reversal update runs only when the dialog returns Btn1.
                                    // Any other answer ends the flow with no further call.
                                    loRes = MessageHelper.Show(OptionName + " Voucher Entry Updated, Do you want to Update Payment Request?", "Save Data", MsgBoxBtnType.btnYesNo);
                                    if (loRes == ErrorWindow.Result.Btn1)
                                    {
                                        IsLoading = true;
                                        loUtility = ServiceFactory.CreateUtilityServiceClient();
                                        loUtility.UpdatereversalpayreqCompleted += new EventHandler<UtilityServiceProxy.UpdatereversalpayreqCompletedEventArgs>(loUtility_UpdatereversalpayreqCompleted);
                                        loUtility.UpdatereversalpayreqAsync(lcReversalxmlfile);
                                    }
                                }
                                else if (lcOptionName == "Finacle_ReceiptImport" || lcOptionName == "Finacle_PaymentImport")
                                {
                                    // Finacle imports start the response-record insert without
                                    // asking. Its reply is handled in
                                    // loUtility_InsertFinacleresimprecordCompleted, which clears
                                    // IsLoading.
                                    IsLoading = true;
                                    loUtility = ServiceFactory.CreateUtilityServiceClient();
                                    loUtility.InsertFinacleresimprecordCompleted += new EventHandler<UtilityServiceProxy.InsertFinacleresimprecordCompletedEventArgs>(loUtility_InsertFinacleresimprecordCompleted);
                                    loUtility.InsertFinacleresimprecordAsync(lcDrCrfilename, true);
                                }
                                else
                                {
                                    ErrorWindow.Result loRes;
                                    loRes = MessageHelper.Show(OptionName + " Voucher Entry Updated", "Save Data");
                                    // importSaved is raised only after the first button is pressed, and
                                    // only when sebiflag or IntraDayflag is set. isPaymentSave is
                                    // set whatever the answer.
                                    if (loRes == ErrorWindow.Result.Btn1)
                                    {
                                        if (importSaved != null)
                                        {
                                            if (nError == 0)
                                                if (sebiflag || IntraDayflag)
                                                    importSaved(this, new EventArgs());
                                        }
                                    }
                                    isPaymentSave = true;
                                }

                            }
                        }

                }
            }
            catch (Exception ex)
            {
                // An exception anywhere above is logged under this method's name. Any button and
                // loading changes made before it stay as they were.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the reply to the Finacle response-record insert. It clears loading, then shows a
        /// success message when ErrorHandle returns true for e.Error, or shows e.Error otherwise.
        /// </summary>
        void loUtility_InsertFinacleresimprecordCompleted(object sender, UtilityServiceProxy.InsertFinacleresimprecordCompletedEventArgs e)
        {
            IsLoading = false;
            loUtility.UpdatereversalpayreqCompleted -= loUtility_UpdatereversalpayreqCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Responce details are imported Successfully");
                }
                else MessageHelper.Show(e.Error);
            }
            catch (Exception ex)
            {
                // Exceptions from the message calls are logged here and not rethrown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
