/*
 * Runs a payment determination screen in two round trips. RefreshClick validates the dates,
 * percentages and selections, then hands off to RefreshData, which reads every option from the
 * controls and sends them to the day-to-day service's Paytoreleasenormal call. SaveClick gives
 * RTGS/NEFT cheque numbers matching rows across exchanges, compresses the bank lists and uploads
 * them as one file. When the upload completes, the file name goes to Paytoreleasesave, and the
 * returned rows open a PaymentImport tab, then a cheque printout tab once a batch is saved. Each
 * step keeps the next one's event handler attached, and shares the objService, objUploader,
 * FileName, lbFiltered and loading state.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using AppControls;
using DevExpress.Printing;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.Import;
using FenraTo.MainReport.ChequePrintout;
using FenraTo.MISReportProxy;
using bllBase = FenraTo.bllBase;

namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for PaymentDetermination.xaml
    /// </summary>
    public partial class PaymentDetermination : BaseControl, IBaseControl
    {
        #region "Method"

        /// <summary>
        /// Receives the bank list for the NEFT lookup and opens its popup so the user can pick from
        /// it straight away.
        /// </summary>
        private void objService_getLastChqNoCompleted(object sender, getLastChqNoCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches itself so the next request on the same client does not run this handler
            // twice.
            objService.getLastChqNoCompleted -= objService_getLastChqNoCompleted;
            // ErrorHandle returns false when the call failed; the lookup is then left as it was.
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty)) return;
            leBankNEFT.ItemsSource = e.Result;
            leBankNEFT.IsPopupOpen = true;
        }

        /// <summary>
        /// Gathers every input for the determination call and starts it asynchronously. Nothing is
        /// returned; exceptions from the casts below reach RefreshClick's catch, which logs them
        /// and re-enables the controls.
        /// </summary>
        private void RefreshData()
        {
            // Fixed values sent with every request: the segment string, option 0, no single
            // client, commission off and rate source 1.
            string lcSegment = "Oracle";
            int lnOption = 0;

            string lcClientcode = string.Empty;
            double lnFuturesRate = bllBase.Double(ntxtHaircut.Text);
            DateTime transDate = dtxtTransactiondate.DateTime;

            double lnlosspercentage = bllBase.Double(ntxtlosspercentage.Text);
            double lnProfitpercentage = bllBase.Double(ntxtProfitpercentage.Text);

            int lnComputeComm = 0;
            int lnRateFrom = 1;

            DateTime MarginDate = dtxtCashPayindate.DateTime;

            DateTime MarginDate2 = dtxtFOPayindate.DateTime;

            string lcInstrtype = string.Empty;
            string lcScrip = string.Empty;

            // Each option in cboSelectionCriteria turns into a flag by a substring test on the
            // combo's text. The labels must match the option captions exactly, and
            // objUploader_FileUploadCompleted repeats two of the same tests.
            bool chkExcludeDel = cboSelectionCriteria.Text.Contains("Categorized Clients");
            int chkspan = cboSelectionCriteria.Text.Contains("Ignore Span") ? 1 : 0;
            int chkasonfinbal = cboSelectionCriteria.Text.Contains("Clear Financial Balance") ? 1 : 0;
            double lnOssales = bllBase.Double(ntxtOssalesper.Text);
            int lnSoff = cboSelectionCriteria.Text.Contains("Clear Stocks") ? 1 : 0;
            int lnChkSelAllFirms = 0;
            // Compares the number of selected firms with the number of firms available to tell
            // whether all of them are chosen.
            var allsrc = ccboFirmnumber.ItemsSource as List<GetFirmMaster>;
            var itm = (ObservableCollection<object>)ccboFirmnumber.SelectedItems;
            if (allsrc.Count == itm.Count)
                lnChkSelAllFirms = 1;
            // Builds a comma-separated list of the selected firm codes, for example "01,02,05".
            // The Substring drops the trailing comma, and an empty selection leaves an empty
            // string.
            string ca = string.Empty;
            foreach (var selValue in itm)
                ca += ((Model.GetFirmMaster) (selValue)).CUSERFIRMCODE + ",";
            if (ca != "") ca = ca.Substring(0, ca.Length - 1);

            // Throws if no exchange is selected, because the 'as' cast then yields null before
            // CODE is read.
            string exchange_code = (ccboExchange.SelectedItem as getExchangemaster).CODE;
            string segment_code = string.Empty;

            string firmnumber = CurrentCompany.Firmnumber;
            int ChkBalMargin = cboSelectionCriteria.Text.Contains("Balance Margin") ? 1 : 0;
            int ChkProductgroup = cboSelectionCriteria.Text.Contains("Product Group") ? 1 : 0;
            int ChkLoginsetting = cboSelectionCriteria.Text.Contains("Login Firm Setting") ? 1 : 0;
            String lcSeriesCode = (leSeries.SelectedItem as getSeriesmaster).SERIESCODE;

            int lnClienttypeforComp = Convert.ToInt32(nspnClTypeforComp.Value);
            int lnProdclientforComp = Convert.ToInt32(nspnProdTypeforComp.Value);
            int lnBdrCode = Convert.ToInt32(nspnBDRCode.Value);

            int lnClientCategory = Convert.ToInt32(nspnClientCategory.Value);

            int chkaccrint = nchkAccrInt.IsChecked == true ? 1 : 0;
            int chkcrbalint = nchkCrBalInt.IsChecked == true ? 1 : 0;

            DateTime lclaccrstartdate = dtxtStartDate.DateTime;
            DateTime lcaccrenddate = dtxtEndDate.DateTime;
            int chkexclfostatus = nchkExclFO.IsChecked == true ? 1 : 0;
            int chksetoffbal = nchkSetoffBal.IsChecked == true ? 1 : 0;
            var lcExchange = (ccboExchange.SelectedItem as getExchangemaster).CODE;
            double lnintabove = bllBase.Double(ntxtIntAbove.Text);
            int ChkmarinRequired = cboSelectionCriteria.Text.Contains("Include Margin") ? 1 : 0;
            DateTime commdate = dtxtCommodityDate.DateTime;
            string lcsegcode = string.Empty;

            // An empty string marks that no RTGS/NEFT series is chosen. The check below depends on
            // this marker.
            String lcBankSeriesCode = leSeriesRTGS.SelectedItem != null ? (leSeriesRTGS.SelectedItem as getSeriesmaster).SERIESCODE : "";
            Double lnSchemePer = bllBase.Double(ntxtSchemePer.Text);

            int chkDelayPay = nchkDelayPay.IsChecked == true ? 1 : 0;
            int ChkDematN = cboSelectionCriteria.Text.Contains("Demat Charges") ? 1 : 0;
            int chkMaxposition = cboSelectionCriteria.Text.Contains("Ignore Max Position Limit Logic") ? 1 : 0;
            int chkneftseq = cboSelectionCriteria.Text.Contains("Generate Cheque No for RTGS") ? 1 : 0;
            int intrdayonly = cboSelectionCriteria.Text.Contains("Only Intraday") ? 1 : 0;
            int masterspalookup = cboSelectionCriteria.Text.Contains("Master Span Pickup") ? 1 : 0;
            int futreceipt = cboSelectionCriteria.Text.Contains("Future Receipt") ? 1 : 0;
            int exclsuspendedscrips = cboSelectionCriteria.Text.Contains("Exclude Suspended Scrip") ? 1 : 0;
            int poaben = cboSelectionCriteria.Text.Contains("Ignore POA Margin Benefit") ? 1 : 0;
            int comseq = (cboSelectionCriteria.Text.Contains("Use Common Sequence")) ? 1 : 0;
            int chkTransferMode = (cboSelectionCriteria.Text.Contains("Transfer Mode Clearance")) ? 1 : 0;

            int chkAdhocIgnore = (cboSelectionCriteria.Text.Contains("Ignore Adhoc Amount")) ? 1 : 0;

            int chkPoaCUSALogic = (cboSelectionCriteria.Text.Contains("Ignore CUSA Account")) ? 1 : 0;

            int acceperiod = Convert.ToInt32(spinage.Value);
            int chkNRI = (cboSelectionCriteria.Text.Contains("Ignore NRI Clients")) ? 1 : 0;

            int chkpoaval = (cboSelectionCriteria.Text.Contains("Ignore POA Valuation")) ? 1 : 0;
            int chkTodayVarAdj = (cboSelectionCriteria.Text.Contains("Deduct Today VAR")) ? 1 : 0;

            int chkCashVarMar = (cboSelectionCriteria.Text.Contains("Ignore Cash Var Margin")) ? 1 : 0;

            int chkFundStkignore = (cboSelectionCriteria.Text.Contains("Ignore Funded Stocks")) ? 1 : 0;

            int ChkMar_Sebi_MTF = (cboSelectionCriteria.Text.Contains("Ignore SEBI MTF Ledger Credit")) ? 1 : 0;


            // Cheque numbers for RTGS can only be generated when an RTGS/NEFT series is chosen, so
            // the request is dropped and no loading state has been set yet.
            if (chkneftseq == 1)
                if (lcBankSeriesCode == "")
                {
                    MessageHelper.Show("Series has not been selected for RTGS/NEFT/Transfer");
                    return;
                }
            objService = ServiceFactory.CreateDayToDayClient();
            List<DefaultBankDetails> lstbanksel = leBank.ItemsSource as List<DefaultBankDetails>;
            // Every default bank row must carry a series code and a non-zero cheque number. The
            // first row that breaks either rule stops the request with a message.
            foreach (DefaultBankDetails bs in lstbanksel)
            {
                if (bs.SERIESCODE == null)
                {
                    MessageHelper.Show("Default Bank Series code cannot left empty");
                    return;
                }
                if (bs.chequeno == 0)
                {
                    MessageHelper.Show("Default Bank cheque no should be greater then Zero");
                    return;
                }
            }
            List<DefaultBankDetails> lstbanksel2 = leBankNEFT.ItemsSource as List<DefaultBankDetails>;
            // A fresh GUID gives each run its own CSV name, which is sent with the request.
            CsvFileName = Guid.NewGuid().ToString();
            myFlipper.StartTimer();
            IsLoading = true;
            // The completion handler is attached before the call so the result cannot arrive
            // unobserved.
            objService.PaytoreleasenormalCompleted += objService_PaytoreleasenormalCompleted;
            // Positional call with many arguments. The order must match the service signature
            // exactly, because several neighbours share a type (int flags, DateTimes) and a swap
            // would still compile. The demat values come from the class's own fields, not from
            // controls read here.
            objService.PaytoreleasenormalAsync(lcSegment, lnOption, lcClientcode, lnFuturesRate, transDate, lnlosspercentage,
                                               lnProfitpercentage, lnComputeComm, lnRateFrom, MarginDate, MarginDate2,
                                               lcInstrtype,
                                               lcScrip, chkExcludeDel
                                               , chkspan, chkasonfinbal,
                                               lnOssales, lnSoff, ca, exchange_code, segment_code,
                                               firmnumber, ChkBalMargin, ChkProductgroup,
                                               ChkLoginsetting, lcSeriesCode, lnClienttypeforComp,
                                               lnProdclientforComp, lnBdrCode, lnClientCategory, chkaccrint, chkcrbalint, lclaccrstartdate,
                                               lcaccrenddate, chkexclfostatus, chksetoffbal, lcExchange, lnintabove,
                                               ChkmarinRequired, commdate, lcsegcode, lnSchemePer, chkDelayPay,
                                               ChkDematN, tdDpStartdate, tdDpenddate, tnBentopoolcharge,
                                               tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter,
                                               chkMaxposition, chkneftseq,
                                               lcBankSeriesCode, tnExcludepoa, lstbanksel, lstbanksel2,
                                               CsvFileName, intrdayonly, masterspalookup, futreceipt,
                                               exclsuspendedscrips, dtxtSapn.DateTime, poaben, chkTransferMode,
                                               chkAdhocIgnore, chkPoaCUSALogic,
                                               acceperiod, chkNRI, chkpoaval, chkTodayVarAdj, dtxtPOADt.DateTime, chkCashVarMar, chkFundStkignore,
                                               ChkMar_Sebi_MTF, null);

            allsrc = null;
            lstbanksel2 = null;
            lstbanksel = null;
        }

        #endregion


        /// <summary>
        /// Entry point for the retrieve action. Every check returns early with a message, and only
        /// when all of them pass is RefreshData called.
        /// </summary>
        private void RefreshClick(string lcOption)
        {
            string act = string.Empty;
            string spreadName = string.Empty;
            try
            {
                // Parses the displayed text as day/month/year in the en-GB culture after
                // Helper.year4Dig. Text that does not parse throws and is caught below.
                DateTime transDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText),
                                                         "dd/MM/yyyy", new CultureInfo("en-GB"));

                DateTime payInDate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy",
                                                         new CultureInfo("en-GB"));
                DateTime bankStartDt = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy",
                                                           new CultureInfo("en-GB"));
                DateTime bankEndDt = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy",
                                                         new CultureInfo("en-GB"));

                DateTime foPayinDt = DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy",
                                                         new CultureInfo("en-GB"));

                DateTime commDate = DateTime.ParseExact(Helper.year4Dig(dtxtCommodityDate.DisplayText), "dd/MM/yyyy",
                                                        new CultureInfo("en-GB"));

                DateTime voucherDate = DateTime.ParseExact(Helper.year4Dig(dtxtVouchDt.DisplayText), "dd/MM/yyyy",
                                                        new CultureInfo("en-GB"));

                // The transaction date must lie within the company's financial year, inclusive at
                // both ends.
                if (transDate < Convert.ToDateTime(CurrentCompany.FinStartdate) ||
                    transDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show(
                        "Transaction Date should fall between the Dates Specified in Setup Parameter",
                        "Transaction Date Problem", dtxtTransactiondate);
                    return;
                }

                // The voucher date follows the same financial-year rule, under the same error
                // title.
                if (voucherDate < Convert.ToDateTime(CurrentCompany.FinStartdate) ||
                   voucherDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show(
                        "Voucher Date should fall between the Dates Specified in Setup Parameter",
                        "Transaction Date Problem", dtxtVouchDt);
                    return;
                }

                // The pay-in date must come after the transaction date. For example, trade 10/04
                // with pay-in 10/04 gives 0 days and is rejected here.
                if ((payInDate - transDate).Days <= 0)
                {
                    MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date");
                    return;
                }

                // The pay-in date must be at least two days after the trade: 10/04 to 11/04 gives
                // 1 day and is rejected, while 10/04 to 12/04 gives 2 and passes. The check above
                // only gives a clearer message for the same-day or earlier case.
                if ((payInDate - transDate).Days <= 1)
                {
                    MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                    return;
                }

                // The F&O pay-in date must also be at least one day after the transaction date.
                if ((foPayinDt - transDate).Days <= 0)
                {
                    MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date");
                    return;
                }

                // The cash pay-in date may equal the F&O pay-in date but not precede it.
                if ((payInDate - foPayinDt).Days < 0)
                {
                    MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date");
                    return;
                }
                // The interest period may be a single day, where start equals end, but may not run
                // backwards.
                if ((bankEndDt - bankStartDt).Days < 0)
                {
                    MessageHelper.Show("Start Date can not be greater than End Date");
                    return;
                }


                if (ntxtlosspercentage.DisplayText != "" && Convert.ToDouble(ntxtlosspercentage.Text) < 0)
                {
                    MessageHelper.Show("Loss % should be greater than or equal to Zero");
                    return;
                }

                if (ntxtProfitpercentage.DisplayText != "" && Convert.ToDouble(ntxtProfitpercentage.Text) < 0)
                {
                    MessageHelper.Show("Profit % should be greater than or equal to Zero");
                    return;
                }


                if (ntxtHaircut.DisplayText != "" && Convert.ToDouble(ntxtHaircut.Text) < 0)
                {
                    MessageHelper.Show("Hair Cut % should be greater than or equal to Zero");
                    return;
                }

                // Only the upper bound of 100 is checked here.
                if (ntxtOssalesper.DisplayText != "" && Convert.ToDouble(ntxtOssalesper.Text) > 100)
                {
                    MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100");
                    return;
                }

                // A firm selection is required only when the whole-firm option is off.
                if (nchkEntireFirm.IsChecked == false)
                {
                    if ((ccboFirmnumber.SelectedItems as ObservableCollection<object>).Count == 0)
                    {
                        MessageHelper.Show("Please Select Firm number to Retrieve Data");
                        return;
                    }
                }

                // Unlike the other checks, this one also hides the grid's loading panel and
                // re-enables the inputs before returning.
                if ((ccboExchange.SelectedItems as ObservableCollection<object>).Count == 0)
                {
                    MessageHelper.Show("Please Select Exchange to Retrieve Data");
                    grdRelRiskFact.ShowLoadingPanel = false;
                    EnableDisable(true);
                    return;
                }

                if (ntxtIntAbove.DisplayText != "" && Convert.ToDouble(ntxtIntAbove.Text) < 0)
                {
                    MessageHelper.Show("Int. Above should be greater than or equal to Zero");
                    return;
                }

                if (ntxtSchemePer.DisplayText != "" && Convert.ToDouble(ntxtSchemePer.Text) < 0)
                {
                    MessageHelper.Show("Scheme % should be greater than or equal to Zero");
                    return;
                }

                // An empty default bank list means no payment requests. The user may still
                // continue, and answering No cancels the retrieve.
                var lstsource = leBank.ItemsSource as List<DefaultBankDetails>;
                if (lstsource.Count < 1)
                {
                    var msg = MessageHelper.Show(
                        "There is no Payment-Request for Payment Determination would you like to proceed ?",
                        "Defaula Bank", MsgBoxBtnType.YesNo);
                    if (msg == ErrorWindow.Result.No) return;
                    RefreshData();
                }
                else
                    RefreshData();
            }
            catch (Exception exp)
            {
                // Any failure in the parsing, validation or RefreshData puts the screen back in a
                // usable state and writes the error to the log instead of surfacing it.
                grdRelRiskFact.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts the save: the loading state and timer begin first, and the upload handlers or the
        /// catch end them.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                IsLoading = true;
                myFlipper.StartTimer();
                var listVal = new List<ListContainer>();

                var selFundClearingBank =
                    (List<PayDetFundTransBankSel>) grdFundTrans.ItemsSource;

                // Copies only the rows the grid currently shows, so filtering is taken into
                // account.
                var lstClientSMS = new List<MarginFunding>();
                foreach (MarginFunding client in grdRelRiskFact.VisibleItems)
                {
                    lstClientSMS.Add(client);
                }

                // Fewer visible rows than rows in the source means a filter is active. lbFiltered
                // then goes to the save call and to PaymentImport; this method only ever sets it
                // to true.
                if (((List<MarginFunding>)grdRelRiskFact.ItemsSource).Count > lstClientSMS.Count)
                {
                    lbFiltered = true;
                }
                // Without a fund transfer bank selection there is nothing to save, and the else
                // branch ends the loading state.
                if (selFundClearingBank != null)
                {
                    // Gives every other exchange's matching clearing bank entry the same NEFT
                    // cheque number, where the bank segment code and contract number are the same.
                    // For example, exchange X holds segment S, contract C, 500 with cheque 1234,
                    // and exchange Y holds S/C with 200; Y's entry becomes 1234.
                    selFundClearingBank.ForEach(p =>
                        {
                            foreach (Getsegmentmaster otherExchangeSegment in p.ClearingBanks)
                            {
                                // Sum of all of this exchange's clearing bank amounts. Amounts are
                                // stored as text and read with Double.Parse in the current
                                // culture, so unreadable text throws into the catch.
                                var a = p.ClearingBanks.Sum(x => Double.Parse(x.Amount));
                                var tempChequeno = otherExchangeSegment.neftChequeNo;
                                foreach (PayDetFundTransBankSel otherF in selFundClearingBank)
                                {
                                    if (p.EXCHANGECODE != otherF.EXCHANGECODE)
                                    {
                                        // Only segments with a positive amount on this exchange
                                        // pass their cheque number on.
                                        if (Double.Parse(otherExchangeSegment.Amount) > 0)
                                        {
                                            var lstTemp =
                                                otherF.ClearingBanks.Where(
                                                    q =>
                                                    q.Banksegmentcode == otherExchangeSegment.Banksegmentcode &&
                                                    q.Contractno == otherExchangeSegment.Contractno).Sum(
                                                        x => Double.Parse(x.Amount));
                                            // The other exchange's matching entries are touched
                                            // only if their combined amount is positive.
                                            if (lstTemp > 0)
                                            {
                                                otherF.ClearingBanks.Where(
                                                    q =>
                                                    q.Banksegmentcode == otherExchangeSegment.Banksegmentcode &&
                                                    q.Contractno == otherExchangeSegment.Contractno).ToList().ForEach(
                                                        f =>
                                                            {
                                                                // When this exchange's total nets to zero, the
                                                                // matching entries get an empty cheque number
                                                                // instead of the shared one.
                                                                if (a == 0)
                                                                    f.neftChequeNo = "";
                                                                else
                                                                    f.neftChequeNo =
                                                                        otherExchangeSegment.neftChequeNo;
                                                            });
                                            }
                                        }
                                    }
                                }
                            }
                        });


                    // Sets the edited list back as the grid's source so the new cheque numbers go
                    // into the saved data.
                    grdFundTrans.ItemsSource = selFundClearingBank;
                    // Packs three compressed lists in fixed order: default banks, NEFT banks, then
                    // fund transfer selection. The whole container is compressed again below, so
                    // the reader must unpack it in the same order.
                    listVal.Add(new ListContainer
                        {
                            ListItem =
                                DeCompressor.ExecuteCompressInByte(
                                    (List<DefaultBankDetails>) leBank.ItemsSource)
                        });
                    listVal.Add(new ListContainer
                        {
                            ListItem =
                                DeCompressor.ExecuteCompressInByte(
                                    (List<DefaultBankDetails>) leBankNEFT.ItemsSource)
                        });
                    listVal.Add(new ListContainer
                        {
                            ListItem =
                                DeCompressor.ExecuteCompressInByte(
                                    selFundClearingBank)
                        });
                    var tt = DeCompressor.ExecuteCompressInByte(listVal);
                    // A GUID in the name keeps each save's upload file separate.
                    string saveFileName = string.Format("PayDetSav_{0}.txt", Guid.NewGuid());
                    objUploader = new Uploader(saveFileName, tt);
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    // The upload runs asynchronously. Success continues in
                    // objUploader_FileUploadCompleted, and failure in objUploader_UploadError.
                    objUploader.StartUpload();
                }
                else
                {
                    // Nothing was uploaded, so the loading state ends here instead of in a
                    // handler.
                    IsLoading = false;
                    myFlipper.StopTimer();
                    MessageHelper.Show("No Details found for saving.");
                }
            }
            catch (Exception exp)
            {
                // Puts the screen back and logs the error, the same way RefreshClick does.
                EnableDisable(true);
                IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ends the save after a failed upload and shows the uploader's message.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            EnableDisable(true);
            IsLoading = false;
            myFlipper.StopTimer();
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Second step of the save. The uploaded file's name is handed to the service, which reads
        /// the packed bank lists from it.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                // These substring tests must match the ones in RefreshData so save and retrieve
                // use the same flags.
                int chkneftseq = cboSelectionCriteria.Text.Contains("Generate Cheque No for RTGS") ? 1 : 0;
                int comseq = (cboSelectionCriteria.Text.Contains("Use Common Sequence")) ? 1 : 0;
                // Throws if no purpose is selected; the catch then re-enables the screen.
                int purposecode = Convert.ToInt32((lePurpose.SelectedItem as Purposecode).NCODE);
                objService = ServiceFactory.CreateDayToDayClient();
                // Kept in the FileName field because the save completion passes it to
                // PaymentImport.
                FileName = e.ItemInfo.Name;

                objService.PaytoreleasesaveCompleted += objService_PaytoreleasesaveCompleted;
                // The four narration lines all come from the one selected narration entry. A null
                // selection throws before the call is made.
                objService.PaytoreleasesaveAsync(FileName, (ccboExchange.SelectedItem as getExchangemaster).CODE,
                                                 dtxtVouchDt.DateTime,
                                                 (leNarration.SelectedItem as getNarrationmaster).NARRATION1,
                                                 (leNarration.SelectedItem as getNarrationmaster).NARRATION2,
                                                 (leNarration.SelectedItem as getNarrationmaster).NARRATION3,
                                                 (leNarration.SelectedItem as getNarrationmaster).NARRATION4,
                                                 chkneftseq, comseq, purposecode, lbFiltered);
            }
            catch (Exception exp)
            {
                EnableDisable(true);
                IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Acts only when the uploader reports the state text "Uploaded", and then asks the reports
        /// service to save a grid layout under the uploaded file's name.
        /// </summary>
        private void objUploader_FileUploadCompleted_1(object sender, UploadItemEventArgs e)
        {
            if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;

                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += _MISReportProxy_SaveLayoutGridCompleted;
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString(), null);
            }
        }

        /// <summary>
        /// Shows the reports service's reply in a dialog once the layout save finishes, unless
        /// ErrorHandle reports a failure.
        /// </summary>
        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            IsLoading = false;
            _MISReportProxy.SaveLayoutGridCompleted -= _MISReportProxy_SaveLayoutGridCompleted;
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty)) return;
            MessageHelper.Show(e.Result, "Layout Window");
        }

        /// <summary>
        /// Final step of the save. The loading and timer state end whatever the outcome, and
        /// ErrorHandle and Execute both have to succeed before the result is used.
        /// </summary>
        private void objService_PaytoreleasesaveCompleted(object sender, PaytoreleasesaveCompletedEventArgs e)
        {
            objService.PaytoreleasesaveCompleted -= objService_PaytoreleasesaveCompleted;
            IsLoading = false;
            EnableDisable(true);
            myFlipper.StopTimer();
            List<SCPaymentImport> getPaymentImport = null;
            // Execute decompresses the result into the import list and returns false if that
            // fails, which ends the method.
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty) ||
                !DeCompressor.Execute(e.Result,
                                      out getPaymentImport)) return;
            // An empty or null result opens no import tab.
            if (getPaymentImport != null && getPaymentImport.Count > 0)
            {
                lyoutTop.IsCollapsed = true;
                // The import view gets the rows, the "PayDetermin" mode string, the uploaded file
                // name, the current fund transfer selection and the filter flag, so it works on
                // the same data that was saved.
                pymentImport = new PaymentImport(getPaymentImport.Cast<object>().ToList(), "PayDetermin", FileName,
                                                 (List<PayDetFundTransBankSel>) grdFundTrans.ItemsSource,lbFiltered);
                pymentImport.ActAsTabControl = false;
                pymentImport.importSaved += pymentImport_importSaved;
                TabSelection4.Visibility = Visibility.Visible;
                TabSelection4.Content = pymentImport;
                TabSelection4.IsSelected = true;
            }
        }

        /// <summary>
        /// When the import batch is saved, shows its batch number. A positive number opens the
        /// cheque payment details printout for that batch in the fifth tab; zero or less opens
        /// nothing.
        /// </summary>
        private void pymentImport_importSaved(object sender, EventArgs e)
        {
            pymentImport.importSaved -= pymentImport_importSaved;
            var obj = (PaymentImport) sender;
            ntxtBatchNo.Text = obj.nBatchNo.ToString();
            if (obj.nBatchNo > 0)
            {
                var temrPrt = new FenraTo.MainReport.ChequePrintout.PaymentDetails(obj.nBatchNo, "", "");
                temrPrt.ActAsTabControl = true;
                TabSelection5.Visibility = Visibility.Visible;
                TabSelection5.Content = temrPrt;
                TabSelection5.IsSelected = true;
            }
        }

        /// <summary>
        /// Turns the retrieval inputs on or off together. Some groups change only under a
        /// condition, so enabling does not unlock controls their parent option keeps disabled.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            dtxtTransactiondate.IsEnabled = p_Opt;
            dtxtCashPayindate.IsEnabled = p_Opt;
            dtxtFOPayindate.IsEnabled = p_Opt;
            ntxtlosspercentage.IsEnabled = p_Opt;
            ntxtProfitpercentage.IsEnabled = p_Opt;
            ntxtHaircut.IsEnabled = p_Opt;
            ntxtOssalesper.IsEnabled = p_Opt;
            nchkEntireFirm.IsEnabled = p_Opt;
            ccboExchange.IsEnabled = p_Opt;

            // The firm list follows p_Opt only while the whole-firm option is off; otherwise it
            // keeps its current state.
            if (nchkEntireFirm.IsChecked == false)
            ccboFirmnumber.IsEnabled = p_Opt;

            nchkAccrInt.IsEnabled = p_Opt;
            // The interest inputs are switched only when accrued interest is checked, so they stay
            // as they were otherwise.
            if (nchkAccrInt.IsChecked == true)
            {
                nchkCrBalInt.IsEnabled = p_Opt;
                nchkDelayPay.IsEnabled = p_Opt;
                nchkSetOffCash.IsEnabled = p_Opt;
                ntxtIntAbove.IsEnabled = p_Opt;
                nchkExclFO.IsEnabled = p_Opt;
                nchkSetoffBal.IsEnabled = p_Opt;
                dtxtStartDate.IsEnabled = p_Opt;
                dtxtEndDate.IsEnabled = p_Opt;
            }
                // Unlike the interest group above, these controls switch on every call.
                nspnClTypeforComp.IsEnabled = p_Opt;
            nspnProdTypeforComp.IsEnabled = p_Opt;
            nspnBDRCode.IsEnabled = p_Opt;
            dtxtCommodityDate.IsEnabled = p_Opt;
            nspnClientCategory.IsEnabled = p_Opt;
            ntxtSchemePer.IsEnabled = p_Opt;

        }
    }
}
