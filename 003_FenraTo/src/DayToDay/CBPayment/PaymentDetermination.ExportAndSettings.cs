/*
 * Loads settlement rows from a zipped XML payload for the Payment Determination screen, exports
 * its grids to Excel or a zipped CSV download, and restores or saves the screen's settings.
 * PCSpanTotal keeps only the PCSPAN rows and OsSettlement keeps the rest, minus rows whose scrip
 * code starts with "*"; both write the shared loResult, lcStream and lcStreamReader fields and
 * their own total string. AssignSetting pushes a saved _benoperation into the controls, and
 * CommandSaveSetting reads the controls back into it, then serializes, compresses and uploads it.
 * The bank lookup's ChangeFlag marks chosen banks: AssignSetting and leBank_PopupClosed set it,
 * and CommandSaveSetting saves only the flagged banks.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Printing;
using AppControls;
using System.Reflection;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using System.ComponentModel;
using System.IO;
using Model;
using System.Windows;
using System.Windows.Documents;
using System.Drawing.Printing;
using DevExpress.Xpf.Bars;
using System.ServiceModel;
using System.Xml.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf;
using DevExpress.Xpf.Layout.Core;
using TalteTra;

#endregion

namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for PaymentDetermination.xaml
    /// </summary>
    public partial class PaymentDetermination : BaseControl, IBaseControl
    {
        #region PC Span Total

        /// <summary>
        /// Returns a one-element list whose only item is the list of PCSPAN rows, and sets
        /// lcTotalPCSpanTotal to their summed FinAmt; returns null after logging if anything fails.
        /// </summary>
        public List<Object> PCSpanTotal(clsZipFile _result)
        {
            try
            {
                loResult = new List<Object>();
                // The zipped payload is expanded to bytes and read back through the shared stream
                // fields; the reader is not closed here.
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);

                XElement root = XDocument.Load(lcStreamReader).Root;
                loPCSpanTotal = new List<MarRiskMonitor.tblOssettle>();

                // Value is read without a null check, so a tblOssettle element with no CSCRIPCODE
                // child throws and ends in the catch block; the Trim lets " PCSPAN " match.
                loPCSpanTotal = (from xmldata in root.Descendants("tblOssettle")
                                 where Convert.ToString(xmldata.Element("CSCRIPCODE").Value).Trim() == "PCSPAN"
                                 select new MarRiskMonitor.tblOssettle
                                 {
                                     // A missing text element becomes "Default Name", but the
                                     // numeric casts have no fallback, so a row missing NQUANTITY,
                                     // NSETTLEMENT or NFINAMT throws and the whole load fails.
                                     ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                     ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                     ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                     Quantity = (double)xmldata.Element("NQUANTITY"),
                                     ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                     BookType = (string)xmldata.Element("CBOOKTYPE") ?? "Default Name",
                                     Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                     GroupCode = (string)xmldata.Element("CGROUPCODE") ?? "Default Name",
                                     FinAmt = (double)xmldata.Element("NFINAMT")
                                 }).ToList();

                // "n2" gives group separators and two decimals in the current culture, for example
                // FinAmt values 1234.5 and 10 give "1,244.50" under an en-US culture; an empty
                // list gives "0.00".
                lcTotalPCSpanTotal = Convert.ToString(loPCSpanTotal.Sum(tblOssettle => tblOssettle.FinAmt).ToString("n2"));
                loResult.Add(loPCSpanTotal);

                // The top layout group is collapsed only after a successful load, so the results
                // area gets the room.
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                // On failure the loading state is cleared and the controls are enabled again
                // before null is returned, so callers must check for null before indexing the
                // result.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }

        }

        #endregion

        #region Os Settlement

        /// <summary>
        /// Same flow as PCSpanTotal, but keeps every row except PCSPAN, totals FinAmt into
        /// lcTotalOSSettlement and returns the list wrapped in a one-element list.
        /// </summary>
        public List<Object> OsSettlement(clsZipFile _result)
        {
            try
            {
                loResult = new List<Object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);

                XElement root = XDocument.Load(lcStreamReader).Root;
                loOsSettlement = new List<MarRiskMonitor.tblOssettle>();

                // Rows whose scrip code starts with "*" and the PCSPAN row are left out, so PCSPAN
                // is counted only in PCSpanTotal. The "*" test is not trimmed. A missing or empty
                // CSCRIPCODE is kept.
                loOsSettlement = (from xmldata in root.Descendants("tblOssettle")
                                  where !((string)xmldata.Element("CSCRIPCODE") ?? "").StartsWith("*", StringComparison.Ordinal) && ((string)xmldata.Element("CSCRIPCODE") ?? "").Trim() != "PCSPAN"
                                  select new MarRiskMonitor.tblOssettle
                                  {
                                      ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                      ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                      ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                      Quantity = (double)xmldata.Element("NQUANTITY"),
                                      ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                      BookType = (string)xmldata.Element("CBOOKTYPE") ?? "Default Name",
                                      Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                      GroupCode = (string)xmldata.Element("CGROUPCODE") ?? "Default Name",
                                      FinAmt = (double)xmldata.Element("NFINAMT")
                                  }).ToList();

                // Formatted the same way as the PCSPAN total, for example 500 and -120.25 give
                // "379.75" under an en-US culture.
                lcTotalOSSettlement = Convert.ToString(loOsSettlement.Sum(tblOssettle => tblOssettle.FinAmt).ToString("n2"));
                loResult.Add(loOsSettlement);

                // Collapses the same top layout group as PCSpanTotal.
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                // Mirrors the PCSpanTotal error path: log, stop loading, re-enable controls,
                // return null.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }

        }

        #endregion

        #region Function

        /// <summary>
        /// Logs the export action to option history, then asks whether to export the grids as Xls
        /// (Yes) or download the CSV zip named by CsvFileName (any other answer).
        /// </summary>
        void ExcelClick()
        {
            // A new service client is created on each click and the completion handler detaches
            // itself when the call finishes.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            {
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            }
            // The history entry carries the screen code 1505 and the transaction date as
            // dd/MM/yyyy.
            mOptionHistory.OptionHistoryAsync("DaytoDay", "Day to Day - Cash Bank Payments - Payment Determination - Excel Click, Transaction Date :" + dtxtTransactiondate.DateTime.ToString("dd/MM/yyyy"), 1505, null);

            var lcResult = MessageHelper.Show("Would you like Export Excel Yes for Xls, No for Csv", "Export Excel", MsgBoxBtnType.YesNo);
            if (lcResult == ErrorWindow.Result.Yes)
            {
                // Grids and file names are added in pairs, so index i in FileNameslist names the
                // sheet for index i in lgridlist; grids with no ItemsSource are skipped.
                List<GridControl> lgridlist = new List<GridControl>();
                List<string> FileNameslist = new List<string>();
                if (grdRelRiskFact.ItemsSource != null)
                {
                    lgridlist.Add(grdRelRiskFact);
                    FileNameslist.Add("PaymentRequest");
                }
                if (grdFundTrans.ItemsSource != null)
                {
                    lgridlist.Add(grdFundTrans);
                    FileNameslist.Add("FundTransferBankSelection");
                }
                if (grdMarginFund.ItemsSource != null)
                {
                    lgridlist.Add(grdMarginFund);
                    FileNameslist.Add("MarginFunding");
                }
                // With financial year X and date 05/04/2024 the header reads "Payment
                // Determination for the Financial Year : X |Transaction Date : 05/04/2024  ".
                String lcreportheader = string.Format("Payment Determination for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                lcreportheader += string.Format("Transaction Date : {0}  ", this.dtxtTransactiondate.DateTime.ToString("dd/MM/yyyy"));
                ExportToExcel.ExportDataGrids(lgridlist, "PaymentDetermination", FileNameslist, lcreportheader, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);
            }
            else
            {
                // The CSV branch works only if CsvFileName was already filled in; otherwise the
                // user gets a "Details does not exist" message and nothing is downloaded.
                if (!string.IsNullOrWhiteSpace(CsvFileName))
                {
                    ErrorWindow.Result lcResult1 = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                    try
                    {
                        DownloadEngine lobjDownloadEngine = new DownloadEngine();
                        lobjDownloadEngine.DownloadFileCompleted +=
                         new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                        // The server file is expected as CsvFileName plus ".zip", and the same
                        // name is offered as the default save name.
                        String lcFile = CsvFileName + ".zip";
                        var fileDialog = new SaveFileDialog();
                        fileDialog.DefaultFileName = lcFile;
                        var oShowDialog = fileDialog.ShowDialog();
                        if (oShowDialog == true)
                        {
                            // The save dialog's stream and the dialog itself are handed to the
                            // engine before the download starts; if the dialog is cancelled
                            // nothing is downloaded and no loading panel is shown.
                            lobjDownloadEngine.fileStream = fileDialog.OpenFile();
                            lobjDownloadEngine.fileDialog = fileDialog;
                            lobjDownloadEngine.DownloadFile(lcFile, fileDialog.FileName);
                            // The loading state set here is cleared in
                            // DownloadEngine_DownloadFileCompleted.
                            this.StartLoadingPanel("Downloading Files..");
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
                else
                {
                    MessageHelper.Show("Details does not exist");
                }

            }
        }

        /// <summary>
        /// Copies saved settings from _benoperation into the controls; does nothing when no
        /// settings object is loaded.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                this.ntxtlosspercentage.Text = _benoperation.tntxtlosspercentage.ToString();
                this.ntxtOssalesper.Text = _benoperation.tntxtOssalesper.ToString();
                this.ntxtProfitpercentage.Text = _benoperation.tntxtProfitpercentage.ToString();
                this.leSeries.Text = _benoperation.tcseries1;

                if (_benoperation.lcBank != null)
                {
                    // leBank.ItemsSource must already hold a List<DefaultBankDetails>, since the
                    // cast and Where throw otherwise; saved banks are matched by CNAME, and names
                    // missing from the lookup are ignored.
                    List<DefaultBankDetails> lclookBank = (List<DefaultBankDetails>)this.leBank.ItemsSource;
                    foreach (var item in _benoperation.lcBank)
                    {
                        DefaultBankDetails ldlookitem = lclookBank.Where(lookup => lookup.CNAME == item.CNAME).FirstOrDefault();
                        if (ldlookitem != null)
                        {
                            ldlookitem.ChangeFlag = true;
                        }

                    }
                }
                // Narration and selection criteria are only overwritten when a saved value exists,
                // so a null saved value leaves the control's current text.
                if (_benoperation.tcNarration != null)
                {
                    this.leNarration.Text = _benoperation.tcNarration;
                }
                this.ntxtHaircut.Text = _benoperation.tntxtHaircut.ToString();
                this.nchkCrBalInt.IsChecked = _benoperation.tcchkCrBalInt;
                this.nchkSetoffBal.IsChecked = _benoperation.tcchkSetoffBal;

                this.nspnClTypeforComp.Text = _benoperation.spnClTypeforComp.ToString();
                this.nspnProdTypeforComp.Text = _benoperation.spnProdTypeforComp.ToString();
                this.nspnBDRCode.Text = _benoperation.spnBDRCode.ToString();
                this.nspnClientCategory.Text = _benoperation.spnClientCategory.ToString();
                this.ntxtSchemePer.Text = _benoperation.tntxtSchemePer.ToString();
                this.ntxtBatchNo.Text = _benoperation.tntxtBatchNo.ToString();
                this.nchkExclFO.IsChecked = _benoperation.tnchkExclFO ? true : false;
                if (_benoperation.tcselection != null)
                {
                    this.cboSelectionCriteria.Text = _benoperation.tcselection;
                }
                this.ccboExchange.Text = _benoperation.tcexchange;
                this.ccboFirmnumber.Text = _benoperation.tcfirm;

                lbchkentirefirm = _benoperation.chkEntireBank;
                this.spinage.Text = _benoperation.tcAgeingLimit;
                this.lePurpose.Text = _benoperation.tcPenPercent1;

                String LControlNames = "dtxtTransactiondate,dtxtVouchDt,leBank,leSeriesRTGS,leBankNEFT,ntxtBatchNo";
                // The listed controls are handed to the base-class helper with the settings'
                // DisableCtrl flag and the "brCashBankPa1505" key.
                AppControls.BaseControl.DisableCtrl(this, _benoperation.DisableCtrl, "brCashBankPa1505", LControlNames);

                // One chained assignment enables every listed input when DisableCtrl is false and
                // disables them all when it is true.
                this.ntxtlosspercentage.IsEnabled = this.ntxtIntAbove.IsEnabled = this.dtxtPOADt.IsEnabled = this.dtxtSapn.IsEnabled = this.dtxtEndDate.IsEnabled =
              this.dtxtStartDate.IsEnabled = this.dtxtFOPayindate.IsEnabled = this.dtxtCashPayindate.IsEnabled = this.ntxtOssalesper.IsEnabled = this.ntxtProfitpercentage.IsEnabled = this.leNarration.IsEnabled = this.ntxtHaircut.IsEnabled = this.nchkCrBalInt.IsEnabled = this.nchkSetoffBal.IsEnabled = this.nspnClTypeforComp.IsEnabled = this.nspnProdTypeforComp.IsEnabled = this.nspnBDRCode.IsEnabled = this.nspnClientCategory.IsEnabled = this.ntxtSchemePer.IsEnabled = this.ntxtBatchNo.IsEnabled = this.nchkExclFO.IsEnabled = this.ccboFirmnumber.IsEnabled = this.ccboExchange.IsEnabled = this.spinage.IsEnabled = this.lePurpose.IsEnabled= !_benoperation.DisableCtrl;
                // The selection-criteria box becomes read-only rather than disabled.
                this.cboSelectionCriteria.IsReadOnly = _benoperation.DisableCtrl;
                // Runs after the chained assignment so the batch number stays editable whatever
                // DisableCtrl says.
                this.ntxtBatchNo.IsEnabled = true;
            }
        }
        public string GetTitle()
        {
            return "Payment Determination";
        }
        /// <summary>
        /// Yes saves the current control values, Cancel deletes the stored default setting for this
        /// screen, and No does nothing; it returns true in every case.
        /// </summary>
        private bool CommandSaveSetting()
        {
            ErrorWindow.Result Result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            if (Result == ErrorWindow.Result.Yes)
            {

                _benoperation.tntxtlosspercentage = Convert.ToDouble(this.ntxtlosspercentage.Text);
                _benoperation.tntxtOssalesper = Convert.ToDouble(this.ntxtOssalesper.Text);
                _benoperation.tntxtProfitpercentage = Convert.ToDouble(this.ntxtProfitpercentage.Text);
                _benoperation.tcseries1 = this.leSeries.Text;
                // Only banks flagged through the lookup are saved, and the cast needs
                // leBank.ItemsSource to be a List<DefaultBankDetails>.
                _benoperation.lcBank = ((List<DefaultBankDetails>)this.leBank.ItemsSource).Where(obj => obj.ChangeFlag == true).ToList();
                _benoperation.tcNarration = this.leNarration.Text;
                _benoperation.tntxtHaircut = Convert.ToDouble(this.ntxtHaircut.Text);
                _benoperation.tcchkCrBalInt = this.nchkCrBalInt.IsChecked == true;
                _benoperation.tcchkSetoffBal = this.nchkSetoffBal.IsChecked == true;
                _benoperation.spnClTypeforComp = Convert.ToInt32(this.nspnClTypeforComp.Text);
                _benoperation.spnProdTypeforComp = Convert.ToInt32(this.nspnProdTypeforComp.Text);
                _benoperation.spnBDRCode = Convert.ToInt32(this.nspnBDRCode.Text);
                _benoperation.spnClientCategory = Convert.ToInt32(this.nspnClientCategory.Text);
                _benoperation.tntxtSchemePer = Convert.ToInt32(this.ntxtSchemePer.Text);


                // With no selected criteria the previously saved tcselection is kept; otherwise it
                // is rebuilt as a ";"-terminated list, so criteria A and B give "A;B;".
                if (cboSelectionCriteria.SelectedItems == null) { }
                else
                {
                    if (cboSelectionCriteria.SelectedItems.Count > 0)
                    {
                        _benoperation.tcselection = string.Empty;
                        for (int i = 0; i <= cboSelectionCriteria.SelectedItems.Count - 1; i++)
                        {
                            _benoperation.tcselection += (cboSelectionCriteria.SelectedItems[i] as GetMarRiskMonitor).Criteria.ToString() + ";";
                        }
                    }
                    else { }
                }

                _benoperation.tcexchange = this.ccboExchange.Text;
                // The cast throws if the checkbox state is null.
                _benoperation.chkEntireBank = (bool)nchkEntireFirm.IsChecked;
                // Firm codes follow the same rule: kept when nothing is selected, else rebuilt, so
                // firms 01 and 02 give "01;02;".
                if (ccboFirmnumber.SelectedItems == null) { }
                else
                {
                    if (ccboFirmnumber.SelectedItems.Count > 0)
                    {
                        _benoperation.tcfirm = string.Empty;
                        for (int i = 0; i <= ccboFirmnumber.SelectedItems.Count - 1; i++)
                        {
                            _benoperation.tcfirm += (ccboFirmnumber.SelectedItems[i] as GetFirmMaster).CUSERFIRMCODE.ToString() + ";";
                        }
                    }
                    else { }
                }
                // A blank ageing limit is stored as a single space, not as an empty string.
                _benoperation.tcAgeingLimit = string.IsNullOrWhiteSpace(this.spinage.Text) ? " " : this.spinage.Text;


                string userField = this.lePurpose.Text;
                _benoperation.tcPenPercent1 = userField;
                base.IsLoading = true;


                // The settings object is serialized inside a LayoutSC envelope, which is
                // serialized again and compressed before upload.
                LayoutSC objst = new LayoutSC();
                objst.cSoftwaretype = "AS";
                objst.gcUserName = ((App)Application.Current).gcUserid;
                objst.NReportCode = 1;
                objst.LayoutName = "PaymentDetermination";
                objst.Status = "S";
                objst.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);

                var slz = ServerSerialization.Client.Serialize(objst);
                byte[] compressbytearray = DeCompressor.GetCompressedByteArray(slz);

                Random generator = new Random();
                // The upload name joins a random number from 1 to 999999 with the UTC time of day
                // stripped of ":" and ".", so 4821 at 13:05:09.1234567 gives
                // "48211305091234567.txt".
                string r = String.Format("{0}{1}", generator.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(r, compressbytearray);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                // The upload runs asynchronously; its result is handled by the error and
                // completion handlers attached above.
                objUploader.StartUpload();
            }
            else if (Result == ErrorWindow.Result.Cancel)
            {
                new CommonAsyncMethods().DeleteeDefSetting("PaymentDetermination");
            }

            return true;
        }

        #endregion

        #region Handlers

        /// <summary>
        /// Detaches itself so the handler added in ExcelClick is not left attached to the client;
        /// removal works with a new delegate because delegates with the same target and method
        /// compare equal.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtxtTransactiondate; }

        }

        /// <summary>
        /// Ends the loading state started in ExcelClick and opens the downloaded zip only if the
        /// user answers Ok.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            base.IsLoading = false;
            ErrorWindow.Result Result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);
            if (Result == ErrorWindow.Result.Ok)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }

        }

        /// <summary>
        /// Snapshots the bank list when the popup opens so PopupClosed can compare against it.
        /// </summary>
        private void leBank_PopupOpened(object sender, RoutedEventArgs e)
        {
            _leBank = ListHelper.copy((this.leBank.ItemsSource as List<DefaultBankDetails>));
        }

        /// <summary>
        /// Flags ChangeFlag on every current bank whose CNAME also appears in the snapshot, then
        /// keeps the current list as the next snapshot; ItemsSource must be a
        /// List&lt;DefaultBankDetails&gt; or the loop throws.
        /// </summary>
        private void leBank_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<DefaultBankDetails> curretItemSource = this.leBank.ItemsSource as List<DefaultBankDetails>;
            foreach (DefaultBankDetails item in curretItemSource)
            {
                DefaultBankDetails ldlookitem = _leBank.Where(lookup => lookup.CNAME == item.CNAME).FirstOrDefault();
                if (ldlookitem != null)
                {
                    item.ChangeFlag = true;
                }

            }
            _leBank = curretItemSource;
        }



        #endregion
    }
}
