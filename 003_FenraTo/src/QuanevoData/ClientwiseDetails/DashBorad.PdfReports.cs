/*
 * Gathers the dashboard's filter settings into one ordered list of strings and asks a report
 * service to build PDF reports for the chosen client. It then offers the result as a zip file to
 * save and, once downloaded, to unzip and open. generatePdf sets IsLoading and starts the
 * asynchronous DashboardReportsAsync call. _loreport_DashboardReportsCompleted detaches itself,
 * asks for a save location and hands the file to a DownloadEngine.
 * DownloadEngine_DownloadFileCompleted clears the loading state and can open the downloaded
 * archive. Calls must run in that order, since the handlers rely on _loreport and IsLoading set
 * earlier.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using LD;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System.Collections.Generic;
using DevExpress.Xpf.Controls;
using FenraTo.QuanevoData.ClientwiseDetails.Transactions;
using System.ServiceModel.Channels;
using System.Linq;
using TalteTra;
using DevExpress.Xpf.Charts;
using System.ServiceModel;
using DevExpress.Xpf.Printing;
using System.IO;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// This is View to display Client Wise Information. 
    /// </summary>
    /// 
    public partial class DashBorad : BaseControl
    {
        /// <summary>
        /// Builds the positional parameter list, filter criteria and selected-client table, then
        /// starts the report request; it returns early, without calling the service, when no client
        /// code can be found.
        /// </summary>
        private void generatePdf(string tcReportTyp)
        {
            NotionalPrfLossFilterCriteria _objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();


            _objNotPrfLossFilterCriteria.tcReportPDF = tcReportTyp;

            var _getclientlisttable = GetSelectedClient();

            _UltimateDeliveryDataContext = new UltimateStatusDeliveryCriteria();


            // Entries are positional strings, so adding, removing or reordering an Add shifts
            // every later entry.
            List<string> _params = new List<string>();

            //Parameter 1
            _params.Add(CurrentCompany.Telnofen);
            //Parameter 2
            _params.Add(CurrentCompany.FinancialYear);
            //Parameter 3
            _params.Add(dtpFinStartDt.DateTime.ToString("dd/MM/yyyy"));
            //Parameter 4
            _params.Add(dtpFinEndDt.DateTime.ToString("dd/MM/yyyy"));
            //Parameter 5
            _params.Add(CurrentCompany.address1 + " " + CurrentCompany.address2);
            _params.Add("");
            _params.Add("From : " + dtpFinStartDt.DateTime.ToString("dd/MM/yyyy") + " To : " + dtpFinEndDt.DateTime.ToString("dd/MM/yyyy") + " For the Financial Year " + CurrentCompany.FinancialYear);
            _params.Add(CurrentCompany.CiNumber);
            // Convert.ToString on a bool gives "True" or "False", and on 0 gives "0", so these
            // slots hold fixed literal values.
            _params.Add(Convert.ToString(true));
            _params.Add(Convert.ToString(true));
            _params.Add(Convert.ToString(false));
            _params.Add("");
            _params.Add(Convert.ToString(0));
            _params.Add("PDF");
            _params.Add(Convert.ToString(0));




            //Code to Make Account Code as Client Code if it is null.
            string clcode = lkpClientCode.Text;
            // The account code is used only when the client lookup is blank; a whitespace-only
            // account code is ignored too.
            if (string.IsNullOrWhiteSpace(clcode) && !string.IsNullOrWhiteSpace(txtAccCode.Text))
                clcode = txtAccCode.Text;

            // When CallWhatsup is set, ctxtUdsCl wins over both the lookup and the account code,
            // even if it is blank, which then triggers the empty check below.
            if (usrBillPrintOption.CallWhatsup)
                clcode = usrBillPrintOption.ctxtUdsCl.Text;

            // The message is shown and nothing is sent, so IsLoading stays false and no service
            // call is made.
            if (string.IsNullOrWhiteSpace(clcode))
            {
                MessageHelper.Show("Client code cannot left empty");
                return;
            }
            _params.Add(clcode);
            _params.Add(Convert.ToString(cboFinExchange.DisplayText));
            _params.Add(Convert.ToString(chkFinIncludeMargin.IsChecked));
            _params.Add(ddpFromDate.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(ddpToDate.DateTime.ToString("dd/MM/yyyy"));

            _params.Add(dtpPoaDt.DateTime.ToString("dd/MM/yyyy"));

            // The company start date is parsed strictly as dd/MM/yyyy under en-GB, but written
            // back with the current culture's default DateTime format; a differently formatted
            // value throws FormatException out of this method.
            _params.Add(DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).ToString());


            SetUltimateOptionCriteria();
            SetUltimateProductSelction();

            _params.Add(Convert.ToString(_UltimateDeliveryDataContext.Onlymismatch));


            _params.Add(Convert.ToString(_UltimateDeliveryDataContext.CurrentFirm));
            _params.Add(Convert.ToString(_UltimateDeliveryDataContext.ProductCode));

            _params.Add(dtpBenHldStartDt.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(dtpBenHldEndDt.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(Convert.ToString(chkPkpLtp.IsChecked));
            _params.Add(Convert.ToString(chkBenHldgPrdBrkp.IsChecked));


            _params.Add(dtpMarketDt.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(ddpFromDate.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(ddpToDate.DateTime.ToString("dd/MM/yyyy"));

            _params.Add(Convert.ToString(cbcExchange.DisplayText));
            _params.Add(Convert.ToString(cbcBookType.DisplayText));

            _params.Add(Convert.ToString(spnSettlement.DisplayText));
            _params.Add(Convert.ToString(spnSettleTo.DisplayText));

            int iAll = 0;
            // The cast requires ItemsSource to be an IList<getExchangemaster>. For example, with 3
            // exchanges listed and all 3 selected, iAll becomes 1; with 2 selected it stays 0.
            int iExchCount = (cbcExchange.ItemsSource as IList<getExchangemaster>).Count;
            if (iExchCount == cbcExchange.SelectedItems.Count)
            {
                iAll = 1;
            }
            _params.Add(Convert.ToString(iAll));


            int iBookAll = 0;
            // Same all-selected test for book types: a Booktype list of 4 with 4 selected gives
            // "1", otherwise "0".
            int iBookCount = (cbcBookType.ItemsSource as IList<Model.Booktype>).Count;
            if (iBookCount == cbcBookType.SelectedItems.Count)
            {
                iBookAll = 1;
            }
            _params.Add(Convert.ToString(iBookAll));

            if (_TransactionsScreen != null)
            {
                _TransactionsScreen.cntrlSettlementWiseCodes.CallSettlementDetails();
                _objNotPrfLossFilterCriteria = _TransactionsScreen.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria;

                _objNotPrfLossFilterCriteria.reportfostring = _TransactionsScreen.PrepareExchangFoSauda;

                _objNotPrfLossFilterCriteria.tcReportPDF = tcReportTyp;
            }



            _params.Add(dtpNSDLHldgDate.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(dtpNSDLHldgClsDate.DateTime.ToString("dd/MM/yyyy"));

            _params.Add(_NSDLCommonParam.cBoid);

            _params.Add(Convert.ToString(cboNSDLFinYear.Text));
            _params.Add(Convert.ToString(_NSDLCommonParam.nFirmNumber));

            _params.Add(_NSDLCommonParam.cDPNumber);
            _params.Add(dtpNSDLSlpStartDate.DateTime.ToString("dd/MM/yyyy"));
            _params.Add(dtpNSDLSlpEndDate.DateTime.ToString("dd/MM/yyyy"));

            _params.Add(Convert.ToString(ClientCode));

            if (_CDSLHoldingParam != null)
            {
                // A multiple-BOID value takes precedence over the single cBoid when it is not
                // blank.
                if (!string.IsNullOrWhiteSpace(_CDSLHoldingParam.cBoidMultiple))
                    _params.Add(Convert.ToString(_CDSLHoldingParam.cBoidMultiple));
                else
                    _params.Add(Convert.ToString(_CDSLHoldingParam.cBoid));

                _params.Add(dtpCDSLHldgDate.DateTime.ToString("dd/MM/yyyy"));

                _params.Add(dtpCDSLHldgClsDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(_CDSLHoldingParam.cFinancialYear);

                // An unset DateTime prints year 0001, so the closing date is added only when it
                // has been given a real value; otherwise this branch adds three entries instead of
                // four.
                if ((!(ldCDSLClosingDate.ToString().Contains("0001"))))
                    _params.Add(ldCDSLClosingDate.ToString("dd/MM/yyyy"));
            }
            else
            {
                // Four blanks stand in for the holding entries when no CDSL holding parameters
                // exist.
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
            }

            if (_CDSLTransactionParam != null)
            {
                _params.Add(Convert.ToString(_CDSLTransactionParam.nFirmNumber));
                _params.Add(_CDSLTransactionParam.cBoid);
                _params.Add(dtpCDSLTrnStartDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(dtpCDSLTrnEndDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(Convert.ToString(_CDSLTransactionParam.cFinancialYear));


            }
            else
            {

                // Each missing-parameter branch here and below adds the same number of entries as
                // its matching branch, with "0" in the firm-number slot for CDSL, so later
                // positions do not move.
                _params.Add(Convert.ToString(0));
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
            }

            if (_CDSLLedgerParam != null)
            {
                _params.Add(Convert.ToString(_CDSLLedgerParam.nFirmNumber));
                _params.Add(_CDSLLedgerParam.cBoid);

                _params.Add(dtpCDSLLdgrStartDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(dtpCDSLLdgrEndDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(Convert.ToString(_CDSLLedgerParam.cFinancialYear));
            }
            else
            {
                _params.Add(Convert.ToString(0));
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
            }




            if (_NSDLTransactionParam != null)
            {
                _params.Add(Convert.ToString(_NSDLTransactionParam.cDPNumber));
                _params.Add(dtpNSDLTrnStartDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(dtpNSDLTrnEndDate.DateTime.ToString("dd/MM/yyyy"));

                _params.Add(Convert.ToString(_NSDLTransactionParam.cFinancialYear));
                _params.Add(Convert.ToString(_NSDLTransactionParam.nFirmNumber));
                _params.Add(Convert.ToString(_NSDLTransactionParam.cBoid));
            }
            else
            {
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
            }

            if (_NSDLLedgerParam != null)
            {
                _params.Add(Convert.ToString(_NSDLLedgerParam.cDPNumber));
                _params.Add(dtpNSDLLdgrStartDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(dtpNSDLLdgrEndDate.DateTime.ToString("dd/MM/yyyy"));

                _params.Add(Convert.ToString(_NSDLLedgerParam.cFinancialYear));
                _params.Add(Convert.ToString(_NSDLLedgerParam.nFirmNumber));
                _params.Add(Convert.ToString(_NSDLLedgerParam.cBoid));
            }
            else
            {
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
            }

            //Instruction Logs
            if (_CDSLCommonParam != null && _CDSLInstructionParam != null)
            {
                //Instruction Logs CDSL Fetch registered clients as mandatory ,criteria issue from backend end.
                _params.Add(dtpCDSLSlpStartDate.DateTime.ToString("dd/MM/yyyy"));
                _params.Add(dtpCDSLSlpEndDate.DateTime.ToString("dd/MM/yyyy"));

                _params.Add(Convert.ToString(_CDSLCommonParam.cBoid));
                _params.Add(Convert.ToString(_CDSLInstructionParam.nFirmNumber));
                _params.Add(Convert.ToString(_CDSLInstructionParam.cDPNumber));
                _params.Add(Convert.ToString(ClientCode));
            }
            else
            {
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
                _params.Add("");
            }

            // Adds "TRUE" or "FALSE" in upper case, unlike the mixed-case booleans added earlier.
            _params.Add(usrBillPrintOption.CallWhatsup.ToString().ToUpper());


            OptionSelect = cboSelectOption.DisplayText;

            // Cleared again in the completion handler, in its error path, or when the download
            // finishes.
            IsLoading = true;

            _loreport = ServiceFactory.CreateReportProgressServiceClient();
            // The handler is attached just before the async call so the completion event is not
            // missed; the handler removes itself when it runs.
            _loreport.DashboardReportsCompleted += _loreport_DashboardReportsCompleted;
            _loreport.DashboardReportsAsync(OptionSelect, _params, FileExt, _getclientlisttable, _objNotPrfLossFilterCriteria);

        }

        /// <summary>
        /// Handles the service reply: on success, asks the user to confirm and pick a save path,
        /// then starts downloading "&lt;result&gt;.zip" to that path.
        /// </summary>
        void _loreport_DashboardReportsCompleted(object sender, DashboardReportsCompletedEventArgs e)
        {
            try
            {
                // Detaching first means a later generatePdf call, which attaches again, gets one
                // callback per request instead of piling up handlers.
                _loreport.DashboardReportsCompleted -= _loreport_DashboardReportsCompleted;
                IsLoading = false;

                DownloadEngine _downloadEngine = null;
                SaveFileDialog _fileDialog = null;

                if (e.Error == null)
                {
                    SaveFileDialog savefiledialog = new SaveFileDialog();

                    AppControls.ErrorWindow.Result msgresult = MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed", AppControls.MsgBoxBtnType.OkCancel);
                    // Choosing Cancel ends here with nothing saved and no download started.
                    if (msgresult == AppControls.ErrorWindow.Result.OK)
                    {
                        var GetFiles = e.Result;
                        _downloadEngine = new DownloadEngine();
                        _downloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                        // e.Result is treated as the base file name; ".zip" is appended both for
                        // the default save name and for the file requested from the server.
                        var outputFile = e.Result + ".zip";
                        _fileDialog = new SaveFileDialog();
                        _fileDialog.DefaultFileName = outputFile;
                        bool? dialogResult = _fileDialog.ShowDialog();
                        if (dialogResult == true)
                        {
                            // The stream is opened from the dialog before the download starts, so
                            // the engine writes into the file the user picked.
                            _downloadEngine.fileStream = _fileDialog.OpenFile();
                            _downloadEngine.fileDialog = _fileDialog;
                            _downloadEngine.DownloadReportFile(outputFile, _fileDialog.FileName);
                            // The loading panel stays up until
                            // DownloadEngine_DownloadFileCompleted clears IsLoading.
                            StartLoadingPanel("Downloading Files..");
                        }
                        else if (dialogResult == false)
                        {
                            IsLoading = false;
                        }
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error);
                }
            }
            catch (Exception ex)
            {
                // Any exception while handling the reply clears the loading state so the screen is
                // not left busy.
                IsLoading = false;
                MessageHelper.Show(ex.Message, "Error");
            }
        }

        /// <summary>
        /// Runs when the download finishes; it clears the loading state, and choosing Open unzips
        /// the downloaded file and opens it.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            AppControls.ErrorWindow.Result msgresult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", AppControls.MsgBoxBtnType.OkOpen);
            if (msgresult == AppControls.ErrorWindow.Result.Open)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
    }
}
