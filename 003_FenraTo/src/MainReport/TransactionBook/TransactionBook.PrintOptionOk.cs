/*
 * Handles the OK click of the print-options control for the transaction book screen and receives
 * two of the resulting margin reports. The OK handler first logs the chosen option to the add-on
 * history service for some report codes. It then clears the print dialog and reads the filter
 * controls. Finally it starts one asynchronous report request chosen by OptionType and by the
 * output index. Output index 2 (Windows Preview) goes through the MyReports client (mWindowRep),
 * and every other index goes through the MainReports client (mClient), apart from a few codes that
 * use mClient on both paths. The completed handlers below turn a result into a printed, saved or
 * displayed report, and they clear IsLoading, which the OK handler sets while requests run.
 */
namespace FenraTo.MainReport.TransactionBook {
    using System;
    using System.IO;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using Xceed.Wpf.Toolkit;
    using System.Collections.Generic;
    using System.Windows.Interop;
    using AppControls;
    using System.Windows.Threading;
    using FenraTo.MainReportProxy;
    using System.Windows.Controls.Primitives;
    using DevExpress.Xpf.Controls;
    using Model;
    using DevExpress.Xpf.PdfViewer;
    using DevExpress.XtraPrinting;
    using System.Windows.Media.Animation;
    using DevExpress.Xpf.Charts;
    using DevExpress.XtraReports.UI;
    using FenraTo.Web.Reports;

    public partial class TransactionBook : BaseControl {
        /// <summary>
        /// Runs when the print-options control raises its OK event, with that control as sender. It
        /// subscribes a completed handler on a freshly created service client and starts one async
        /// call, so the work continues in the matching mClient_… or mWindowRep_… handler. For the
        /// basket codes outside preview it instead starts a file upload. Nothing is awaited, and
        /// the method returns while the request is still pending.
        /// </summary>
        private void usrPrintOption_OkClickEvent(object sender, EventArgs e) {
            #region #Add On Option Save

            #region Margin Pledge
            // Each margin-pledge block logs the report name, the output label and the numeric
            // option code through a new add-on client. The call is fire-and-forget: no completed
            // handler is attached and its result is ignored.
            if (OptionType.Equals("brMarginPled2892")) //OTP Pledge Status
            {
                // Maps OutputIndex to a label: 0 gives "Printer", 1 gives "File" and 2 gives
                // "Windows Preview"; any other value, such as 3, falls through to "DOS Preview".
                string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - OTP Pledge Status - " + strOutput + " Click", 2892, null);
            }

            if (OptionType.Equals("brMarginPled2888")) //Margin Pledge Register 2888
            {
                string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - Margin Pledge Register - " + strOutput + " Click", 2888, null);
            }

            if (OptionType.Equals("brMarginPled2899")) //RePledge-Pledge Reconcilation  2899
            {
                string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - RePledge-Pledge Reconcilation - " + strOutput + " Click", 2899, null);
            }

            if (OptionType.Equals("brMarginPled2885"))  //Pledgor-Repledge Balance 2885
            {
                string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - Pledgor-Repledge Balance - " + strOutput + " Click", 2885, null);
            }

            if (OptionType.Equals("brMarginPled2886")) //POA-Pledge Reconcilation 2886
            {
                string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - POA-Pledge Reconcilation - " + strOutput + " Click", 2886, null);
            }

            if (OptionType.Equals("brMarginPled2898"))  // Pledgor-Repledge Valuation 2898
            {
                string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - Pledgor-Repledge Valuation - " + strOutput + " Click", 2898, null);
            }
            #endregion

            #region Shares Report

            // Unlike the margin-pledge entries, this history entry uses a fixed "Print Click" text
            // whatever output was chosen.
            if (OptionType == "brShareRegis2198") //Shares Register (Demat) - Delivery Request Register  2198
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Shares Register (Demat) - Delivery Request Register - Print Click", 2198, null);
            }
            #endregion

            #endregion

            // The sender is cast to PrintOptionsSC, so raising this event from any other control
            // type throws InvalidCastException here. Every later read of OutputIndex and cFileName
            // uses this instance.
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // Disposes the print-options control and drops the reference, so a later dialog must
            // create a new one.
            if (usrPrintOption != null) {
                usrPrintOption.Dispose();
                usrPrintOption = null;
            }
            // Clears and closes the host window of the print options before the request starts.
            dxBillPrint.Content = null;
            dxBillPrint.Close();
            IsLoading = true;
            String tnServicePath = String.Empty;
            String strusethisallnow = cboExchangeBooktype.Text;
            String tnSorting = ccboOrderDataBy.Text;
            // The ?? binds tighter than ?:, so an unset (null) checkbox counts as unchecked. The
            // flag is 1 only when chkIgnoreDt is checked, otherwise 0, and it is passed as the
            // last argument of most requests below.
            int Changedlater = chkIgnoreDt.IsChecked ?? false ? 1 : 0;
            // Converts the brokerage category text into a code: "Equal to Zero" gives 1, "Less
            // Than Zero" gives 2, "More Than 2.5%" gives 3 and the bracketed "(Brokerage More Than
            // 2.5%)" gives 4. Any other text gives 0. The match is an exact string comparison, so
            // the combo text must be spelled exactly like these literals.
            if (cboCatType.Text == "Brokerage Equal to Zero")
                tnZeroBrokerage = 1;
            else if (cboCatType.Text == "Brokerage Less Than Zero")
                tnZeroBrokerage = 2;
            else if (cboCatType.Text == "Brokerage More Than 2.5%")
                tnZeroBrokerage = 3;
            else if (cboCatType.Text == "(Brokerage More Than 2.5%)")
                tnZeroBrokerage = 4;
            else
                tnZeroBrokerage = 0;

            // Traced: OutputIndex 0 yields lnCopies 0, OutputIndex 1 yields 1, and 2 or 3 yield 1.
            lnCopies = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;

            // Every index except 2 (Windows Preview) takes this branch. This covers printer, file
            // and DOS output.
            if (_PrintOptionsSC.OutputIndex != 2) {
                // A new client is created per click, so the handlers subscribed below attach to
                // this instance only.
                mClient = ServiceFactory.CreateMainReportsClient();
                if (OptionType == "brShareRegis1581") //Pledge Regsiter  1581
                {
                    mClient.getDosPledgeRegisterCompleted += new EventHandler<getDosPledgeRegisterCompletedEventArgs>(mClient_getDosPledgeRegisterCompleted);
                    // The sorting text from ccboOrderDataBy is passed before the output index
                    // here, while the preview call on mWindowRep takes the output index before the
                    // sorting text.
                    mClient.getDosPledgeRegisterAsync(dtTransaction.DateTime, dtEndDate.DateTime, tnSorting, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlater);
                }
                else if (OptionType == "brShareRegis1443")  // NBFC Transfer Register  1443
                {
                    mClient.getDosNBFCRegisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDosNBFCRegisterCompletedEventArgs>(mClient_getDosNBFCRegisterCompleted);
                    // PrepareExchangeOption is called with a table-style key. Its returned string
                    // is passed as the exchange filter between the book type text and the start
                    // and end dates.
                    mClient.getDosNBFCRegisterAsync(dtTransaction.DateTime, strusethisallnow, PrepareExchangeOption("tblPoatoNbfcben"), dtStart.DateTime, dtEnd.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType);
                }
                else if (OptionType == "brShareRegis1488")  //Notional Shares Register  1488
                {
                    mClient.getDosNotionalRegisterCompleted += new EventHandler<getDosNotionalRegisterCompletedEventArgs>(mClient_getDosNotionalRegisterCompleted);
                    mClient.getDosNotionalRegisterAsync(dtTransaction.DateTime, strusethisallnow, PrepareExchangeOption("tblNotionpltopl"), dtStart.DateTime, dtEnd.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType);
                }
                else if (OptionType == "brShareRegis1441") //Demat Shares Register  1441
                {
                    mClient.getDosDematregisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDosDematregisterCompletedEventArgs>(mClient_getDosDematregisterCompleted);
                    // The option code and incomplitechk are sent as one "~"-joined string, so the
                    // service receives both in a single argument.
                    mClient.getDosDematregisterAsync(PrepareExchangeOption("Demat"), cboTransType.Text, dtTransaction.DateTime, dtStart.DateTime, dtEnd.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType + "~" + incomplitechk, string.Empty, string.Empty, false);
                }
                else if (OptionType == "brMISReports583") {
                    // Only this daily-transaction request starts the flipper timer, and only on
                    // the non-preview path.
                    myFlipper.StartTimer();
                    mClient.getDailyTransactionDosCompleted += new EventHandler<FenraTo.MainReportProxy.getDailyTransactionDosCompletedEventArgs>(mClient_getDailyTransactionDosCompleted);
                    mClient.getDailyTransactionDosAsync(1, PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), dtTransaction.DateTime, cboExchangeBooktype.Text, cboTransType.Text, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, dtStart.DateTime, dtEnd.DateTime);
                }
                else if ((OptionType == "brMISReports559" || OptionType == "brSpanMargin1154" || OptionType == "brSpanMargin1156")) {
                    mClient.getDosMarginCompleted += new EventHandler<getDosMarginCompletedEventArgs>(mClient_getDosMarginCompleted);
                    mClient.getDosMarginAsync(dtTransaction.DateTime, dtEndDate.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType);
                }
                else if (OptionType == "brMISReports791" || OptionType == "brMISReports791~") {
                    List<ModBasketSC> lstBasket = new List<ModBasketSC>();
                    // Collects each visible grid row as ModBasketSC, from 0 to VisibleRowCount -
                    // 1. Because of `as`, a row of any other type is added as null rather than
                    // skipped.
                    for (int rowHandle = 0; rowHandle <= grdTrnBook.VisibleRowCount - 1; rowHandle++) {
                        lstBasket.Add(grdTrnBook.GetRow(rowHandle) as ModBasketSC);
                    }
                    if (lstBasket == null && lstBasket.Count <= 0) return;
                    // The list is compressed to a byte array and handed to an Uploader, and the
                    // upload-completed handler is subscribed before StartUpload. No report service
                    // call is made in this branch.
                    byte[] mb = DeCompressor.ExecuteCompressInByte<List<ModBasketSC>>(lstBasket);
                    objUploader = new Uploader(String.Empty, mb);
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    objUploader.StartUpload();
                    IsLoading = true;
                }
                else {
                    // Codes 2898, 2892, 2888 and 2894 reuse getDosSaudaregisterAsync with their
                    // own argument meanings instead of the exchange and book-type values used by
                    // the general call further down.
                    if (OptionType == "brMarginPled2898") {
                        int optionsetno = 1;
                        // Both dates are sent as text. The "/" in the pattern is the current
                        // culture's date separator, so the text the service receives depends on
                        // that culture.
                        String pdtEfromdate = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        DateTime psEntrydate = dtEntrydate.DateTime;
                        // Converts the zero-based selection to one-based. The first item gives 1,
                        // and no selection (-1) gives 0.
                        int selection = (cboSelection.SelectedIndex + 1);
                        IsLoading = true;
                        mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                        mClient.getDosSaudaregisterAsync(optionsetno, pdtEfromdate, pdtTodate, psEntrydate, "", "", _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, selection, Changedlater);
                    } else if (OptionType == "brAddonUtili2892")
                    {
                        int optionsetno = 1;

                        String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        // Blank or whitespace-only client and scrip codes are sent as empty
                        // strings rather than as the raw text.
                        String ptsClient = String.IsNullOrWhiteSpace(ctxtClientCode.Text) ? "" : ctxtClientCode.Text;
                        String ptsScrip = String.IsNullOrWhiteSpace(ctxtScripCode.Text) ? "" : ctxtScripCode.Text;
                        // The record-type selection is sent as its index in text form, for example
                        // "2", or "-1" when nothing is selected.
                        String strRecordType = Convert.ToString(cbRecordType.SelectedIndex);
                        // Recomputes the same checkbox flag as Changedlater, so both of the last
                        // two arguments carry the chkIgnoreDt state.
                        int Changedlaterlater = chkIgnoreDt.IsChecked ?? false ? 1 : 0;
                        IsLoading = true;
                        mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                        mClient.getDosSaudaregisterAsync(optionsetno, ptsClient, ptsScrip, dtTransaction.DateTime, pdtTodate, strRecordType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlaterlater, Changedlater);

                    } else if (OptionType == "brMarginPled2888") //Margin Pledge Register 2888
                    {
                        int optionsetno = 1;
                        // Switches to option set 2 when the pledge-type text contains "Margin
                        // Re-Pledge"; otherwise option set 1 is requested.
                        if (cbPledgeType.Text.Contains("Margin Re-Pledge"))
                            optionsetno = 2;
                        String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        String ptsClient = String.IsNullOrWhiteSpace(ctxtClientCode.Text) ? "" : ctxtClientCode.Text;
                        String ptsScrip = String.IsNullOrWhiteSpace(ctxtScripCode.Text) ? "" : ctxtScripCode.Text;
                        String strRecordType = Convert.ToString(cbRecordType.SelectedIndex);
                        int Changedlaterlater = chkIgnoreDt.IsChecked ?? false ? 1 : 0;
                        IsLoading = true;
                        mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                        mClient.getDosSaudaregisterAsync(optionsetno, ptsClient, ptsScrip, dtTransaction.DateTime, pdtTodate, strRecordType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlaterlater, Changedlater);
                    }
                    else if (OptionType == "brclistats2894") {
                        int optionsetno = 1;
                        String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        String ptsClient = ccboFirmnumber.Text;
                        // The three interest spin values are packed into one pipe-separated
                        // string, for example "5|10|15", and sent in the scrip argument.
                        String ptsScrip = spnInterest1.Text + "|" + spnInterest2.Text + "|" + spnInterest3.Text;
                        int ptsDelta = 0;
                        // On this non-preview path the first flag comes from chkPP, while the
                        // preview branch for the same code reads chkDel.
                        int Changedlaterlater = chkPP.IsChecked ?? false ? 1 : 0;
                        string strRecordType = "";
                        IsLoading = true;
                        mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                        mClient.getDosSaudaregisterAsync(optionsetno, tcClientFilter, ptsScrip, dtTransaction.DateTime, pdtTodate, strRecordType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlaterlater, Changedlater);

                    }
                    else {
                        // This is the default for all remaining codes. The brokerage category code
                        // tnZeroBrokerage is sent in the slot that the branches above use for
                        // their own flags.
                        mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                        mClient.getDosSaudaregisterAsync(1, PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), dtTransaction.DateTime, cboExchangeBooktype.Text, cboTransType.Text, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, tnZeroBrokerage, Changedlater);
                    }
                }

                // IsLoading stays true until a completed handler or its catch block clears it.
                IsLoading = true;
            }
            else {
                // The preview path creates both clients, because some codes below still complete
                // through mClient while the others use the ReportDataProxy types of mWindowRep.
                mClient = ServiceFactory.CreateMainReportsClient();
                mWindowRep = ServiceFactory.CreateMyReportsClient();
                if (OptionType == "brMarginPled2898") // Pledgor-Repledge Valuation 2898
                {
                    int optionsetno = 1;
                    String pdtEfromdate = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                    DateTime psEntrydate = dtEntrydate.DateTime;
                    int selection = (cboSelection.SelectedIndex + 1);
                    IsLoading = true;
                    mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mClient.getDosSaudaregisterAsync(optionsetno, pdtEfromdate, pdtTodate, psEntrydate, "", "", _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, selection, Changedlater);
                } else if (OptionType == "brMarginPled2885"  //Pledgor-Repledge Balance 2885
                    || OptionType == "brMarginPled2899"
                    || OptionType == "brMarginPled2886") //RePledge - Pledge Reconcilation  2899/   POA-Pledge Reconcilation 2886
                {
                    // The pledge-balance and reconciliation codes 2885, 2899 and 2886 are sent to
                    // the pledge-register call, the same one code 1581 uses below.
                    mWindowRep.getDosPledgeRegisterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosPledgeRegisterCompletedEventArgs>(mWindowRep_getDosPledgeRegisterCompleted);
                    mWindowRep.getDosPledgeRegisterAsync(dtTransaction.DateTime, dtEndDate.DateTime, _PrintOptionsSC.OutputIndex, tnSorting, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlater);
                } else if (OptionType == "brAddonUtili2892")
                {
                    int optionsetno = 1;
                    String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                    String ptsClient = String.IsNullOrWhiteSpace(ctxtClientCode.Text) ? "" : ctxtClientCode.Text;
                    String ptsScrip = String.IsNullOrWhiteSpace(ctxtScripCode.Text) ? "" : ctxtScripCode.Text;
                    String strRecordType = Convert.ToString(cbRecordType.SelectedIndex);
                    int Changedlaterlater = chkIgnoreDt.IsChecked ?? false ? 1 : 0;
                    IsLoading = true;
                    mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mClient.getDosSaudaregisterAsync(optionsetno, ptsClient, ptsScrip, dtTransaction.DateTime, pdtTodate, strRecordType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlaterlater, Changedlater);

                } else if (OptionType == "brMarginPled2888") //Margin Pledge Register 2888
                {
                    int optionsetno = 1;
                    if (cbPledgeType.Text.Contains("Margin Re-Pledge"))
                        optionsetno = 2;
                    String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                    String ptsClient = String.IsNullOrWhiteSpace(ctxtClientCode.Text) ? "" : ctxtClientCode.Text;
                    String ptsScrip = String.IsNullOrWhiteSpace(ctxtScripCode.Text) ? "" : ctxtScripCode.Text;
                    String strRecordType = Convert.ToString(cbRecordType.SelectedIndex);
                    int Changedlaterlater = chkIgnoreDt.IsChecked ?? false ? 1 : 0;
                    IsLoading = true;
                    mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mClient.getDosSaudaregisterAsync(optionsetno, ptsClient, ptsScrip, dtTransaction.DateTime, pdtTodate, strRecordType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlaterlater, Changedlater);

                } else if (OptionType == "brclistats2894")
                {
                    int optionsetno = 1;
                    String pdtTodate = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                    String ptsClient = ccboFirmnumber.Text;
                    String ptsScrip = spnInterest1.Text + "|" + spnInterest2.Text + "|" + spnInterest3.Text;
                    int ptsDelta = 0;
                    // In preview the first flag for code 2894 comes from chkDel instead of chkPP.
                    int Changedlaterlater = chkDel.IsChecked ?? false ? 1 : 0;
                    string strRecordType = "";
                    IsLoading = true;
                    mClient.getDosSaudaregisterCompleted += new EventHandler<getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mClient.getDosSaudaregisterAsync(optionsetno, tcClientFilter, ptsScrip, dtTransaction.DateTime, pdtTodate, strRecordType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlaterlater, Changedlater);

                } else if (OptionType == "brShareRegis1581") //Pledge Regsiter  1581
                {
                    mWindowRep.getDosPledgeRegisterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosPledgeRegisterCompletedEventArgs>(mWindowRep_getDosPledgeRegisterCompleted);
                    mWindowRep.getDosPledgeRegisterAsync(dtTransaction.DateTime, dtEndDate.DateTime, _PrintOptionsSC.OutputIndex, tnSorting, lnCopies, _PrintOptionsSC.cFileName, OptionType, Changedlater);
                } else if (OptionType == "brShareRegis1443")  // NBFC Transfer Register  1443
                {
                    mWindowRep.getDosNBFCRegisterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosNBFCRegisterCompletedEventArgs>(mWindowRep_getDosNBFCRegisterCompleted);
                    mWindowRep.getDosNBFCRegisterAsync(dtTransaction.DateTime, strusethisallnow, PrepareExchangeOption("tblPoatoNbfcben"), dtStart.DateTime, dtEnd.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType);
                } else if (OptionType == "brShareRegis1488")  //Notional Shares Register  1488
                {
                    mWindowRep.getDosNotionalRegisterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosNotionalRegisterCompletedEventArgs>(mWindowRep_getDosNotionalRegisterCompleted);
                    mWindowRep.getDosNotionalRegisterAsync(dtTransaction.DateTime, strusethisallnow, PrepareExchangeOption("tblNotionpltopl"), dtStart.DateTime, dtEnd.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType);
                } else if (OptionType == "brShareRegis1441") //Demat Shares Register  1441
                {
                    mWindowRep.getDosDematregisterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosDematregisterCompletedEventArgs>(mWindowRep_getDosDematregisterCompleted);
                    mWindowRep.getDosDematregisterAsync(PrepareExchangeOption("Demat"), cboTransType.Text, dtTransaction.DateTime, dtStart.DateTime, dtEnd.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType + "~" + incomplitechk, string.Empty, string.Empty, false);
                } else if (OptionType == "brMISReports791" || OptionType == "brMISReports791~") {
                    string tnExchSE = PrepareExchangeOption("Sauda");
                    string strStartandEndDate = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    // Builds a pipe-joined request string of the option code, the exchange option
                    // and the formatted transaction date, for example
                    // "brMISReports791|<exchange>|<date>". It is passed as the last argument of
                    // the basket call.
                    string strServicePath = OptionType + "|" + tnExchSE + "|" + strStartandEndDate;

                    // Replaces the MyReports client created at the start of this branch with a new
                    // one before subscribing the basket handler.
                    mWindowRep = ServiceFactory.CreateMyReportsClient();
                    mWindowRep.getDosBasketCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosBasketCompletedEventArgs>(mWindowRep_getDosBasketCompleted);
                    mWindowRep.getDosBasketAsync(string.Empty, dtTransaction.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, strServicePath);
                } else if (OptionType == "brMISReports583") {
                    mWindowRep.getDailyTransactionDosCompleted += new EventHandler<FenraTo.ReportDataProxy.getDailyTransactionDosCompletedEventArgs>(mWindowRep_getDailyTransactionDosCompleted);
                    mWindowRep.getDailyTransactionDosAsync(1, PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), dtTransaction.DateTime, cboExchangeBooktype.Text, cboTransType.Text, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, dtStart.DateTime, dtEnd.DateTime);
                } else if ((OptionType == "brMISReports559" || OptionType == "brSpanMargin1154" || OptionType == "brSpanMargin1156")) {
                    mWindowRep.getDosMarginCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosMarginCompletedEventArgs>(mWindowRep_getDosMarginCompleted);
                    mWindowRep.getDosMarginAsync(dtTransaction.DateTime, dtEndDate.DateTime, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType);
                } else {
                    // Code 485 is logged to the history service only on the preview path, and the
                    // log text includes the formatted transaction date.
                    if (OptionType == "brMainReport485") {
                        string strOutput = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("Main Reports", "Transaction Book - Trans.Date:" + dtTransaction.DateTime.ToString("dd/MM/yyyy") + "  - " + strOutput + " Click", 485, null);
                    }
                    // The default preview request sends the same arguments as the default
                    // non-preview request, but through mWindowRep and its own completed handler.
                    mWindowRep.getDosSaudaregisterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosSaudaregisterCompletedEventArgs>(mWindowRep_getDosSaudaregisterCompleted);
                    mWindowRep.getDosSaudaregisterAsync(1, PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), dtTransaction.DateTime, cboExchangeBooktype.Text, cboTransType.Text, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, tnZeroBrokerage, Changedlater);
                }
                // IsLoading is set again after dispatch so it stays on until a completed handler
                // runs.
                IsLoading = true;
            }

        }

        /// <summary>
        /// Receives the preview result of the margin request started for codes 559, 1154 and 1156.
        /// On success it passes the zip to DeCompressor.UnZipFile with an ".xml" extension, picks a
        /// DevExpress report class by OptionType and fills its parameters from the date pickers and
        /// the zip name. It then constructs a ReportModel with the report and this control, and the
        /// instance is not kept. A service error only shows "No Data Found". Any exception clears
        /// IsLoading and is written to the error log with the method name.
        /// </summary>
        private void mWindowRep_getDosMarginCompleted(object sender, FenraTo.ReportDataProxy.getDosMarginCompletedEventArgs e) {
            try {
                mWindowRep.getDosBasketCompleted -= mWindowRep_getDosBasketCompleted;
                IsLoading = false;
                if (e.Error != null) {
                    MessageHelper.Show("No Data Found");
                } else {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    if (OptionType.Equals("brMISReports559")) {
                        MarginMoneyRep report = new MarginMoneyRep();
                        // The report dates come from the pickers as they are now, not from the
                        // values sent with the request.
                        report.Parameters["StartDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                        // The file name without ".zip" is given to the report, for example
                        // "abc.zip" becomes "abc". Replace removes every ".zip" in the name, not
                        // only a trailing one.
                        report.Parameters["MarginXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(report, this);
                    } else if ((OptionType == "brSpanMargin1154" || OptionType.Equals("brSpanMargin1156"))) {
                        SpanMarginClientRpt report = new SpanMarginClientRpt();
                        report.Parameters["StartDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["MarginXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(report, this);
                    }
                }
            } catch (Exception ex) {
                IsLoading = false;
                // The exception message and stack trace are logged with the current method name,
                // read through reflection.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }



        }
        /// <summary>
        /// Receives the non-preview margin result from mClient and unsubscribes itself first, so a
        /// later request on the same client does not run this handler twice. It continues only when
        /// DeCompressor.ErrorHandle returns true for the call's error. A non-null result is sent to
        /// PrintFactory.PrintData with a mode chosen from OutputIndex, and a null result shows a
        /// no-data message.
        /// </summary>
        private void mClient_getDosMarginCompleted(object sender, FenraTo.MainReportProxy.getDosMarginCompletedEventArgs e) {
            try {
                IsLoading = false;
                mClient.getDosMarginCompleted -= mClient_getDosMarginCompleted;
                if (DeCompressor.ErrorHandle(e.Error)) {
                    if (e.Result != null) {

                        // OutputIndex 0 maps to mode 1, 1 maps to mode 2 and 3 maps to mode 4.
                        // Index 2 never reaches here because preview goes through mWindowRep.
                        if (_PrintOptionsSC.OutputIndex == 0) {   //For Print
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                        } else if (_PrintOptionsSC.OutputIndex == 1) {   //For File
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                        } else if (_PrintOptionsSC.OutputIndex == 3)   //For Dos
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                        }
                    } else {
                        // The message helper receives dtTransaction as its last argument alongside
                        // the text and caption.
                        MessageHelper.Show("No Data Exist", "No Data", dtTransaction);
                    }
                }
            } catch (Exception ex) {
                // IsLoading is cleared on failure too, so the screen does not stay in its loading
                // state after an exception.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
    }
}
