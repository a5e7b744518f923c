/*
 * Gathers the report options chosen on the contract printout screen, merges them with the caller's
 * filters and sends one asynchronous merged-contract request to the report service. The result
 * comes back through the MergedContractCompleted handler. The selection-criteria text can replace
 * the format code the caller passed in. A second routine takes a zip payload, lets the user save
 * it to disk and, once they confirm, hands the saved file to DeCompressor.UnZipFileOpen.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.ServiceModel;
using AppControls;
using System.Windows.Interop;
using System.Globalization;
using Microsoft.VisualBasic;
using System.Diagnostics;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Docking;
using FenraTo.CustomControl;
using System.Windows.Threading;
using DevExpress.Xpf.Ribbon;
using Model;
using System.IO;

using FenraTo.ReportDataProxy;
using FenraTo.LDErrorWriter;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for ContractPrintout.xaml
    /// </summary>
    public partial class ContractPrintout : BaseControl
    {
        #region events
        /// <summary>
        /// tnAnglselection is only a default, because the selection checks below overwrite it in
        /// order and the last match wins. For example, text that contains both "Cumulative Other
        /// Levies" and "BradeLin Format" ends with 52.
        /// </summary>
        public void GenerateMergedReportPreview(String tcCashsettlementfilter, String tcFosettlementfilter, String tcSettlementfilter, String tcLedgerfilter,
                    String tcDigitalfilter, String tcContractFilter, String tcBillChargesFilter, String tcClientfilter, String tcExchangefilter, DateTime tdTransactiondate,
                    int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, String tcExchangeOperation,
                    String tcScripfilter, int tnSortorder, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, String tcCliinstfilter,
            int tnIgnoreinstitution, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnExcludeGstclients, int tnOnlyQrcodeclients, String vUserState)
        {
            try
            {
                DateTime _date = DateTime.ParseExact(dtpTranDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                String sFileName = string.Empty;
                // The catch block clears this flag and the loading panels if the request fails
                // before it is sent.
                IsLoading = true;
                // The file path goes to the service only for PDF or Digital File output; any other
                // output sends an empty string.
                String path = ((ccboSendOutput.SelectedItem as Model.tblld).Str1 == "PDF" || (ccboSendOutput.SelectedItem as Model.tblld).Str1 == "Digital File") ? ctxtFileName.Text : string.Empty;
                String sType = (ccboContractNaming.SelectedItem as Model.tblld).Str1;
                String txtFrom = this.txtFrom.Text;
                String txtTo = this.txtTo.Text;
                Int32 Bomexchangewise = cboSelectionCriteria.Text.Contains("Exchange wise Contract") ? 1 : 0;
                Int32 gstContract = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;
                // Every output except Preview starts the flipper timer before the request is
                // issued.
                if ((ccboSendOutput.SelectedItem as Model.tblld).Str1 != "Preview") DuplexExpStatus.myFlipper.StartTimer();
                // A Commodity Merged Contract uses code 4 only when app.lcLicVal matches this
                // exact value.
                if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract") && app.lcLicVal == "WELTEZA-000001") tnAnglselection = 4;
                if (cboSelectionCriteria.Text.Contains("Cumulative Other Levies")) tnAnglselection = 50;
                if (cboSelectionCriteria.Text.Contains("Without Other Levies")) tnAnglselection = 51;
                if (OptionType == "FamilyWise363") tnAnglselection = 3;
                if (cboSelectionCriteria.Text.Contains("BradeLin Format")) tnAnglselection = 52;
                if (cboSelectionCriteria.Text.Contains("CholaMandalam Format (Detailed)") || cboSelectionCriteria.Text.Contains("CholaMandalam Format (Summary)")) tnAnglselection = 53;
                String optionType = OptionType;
                // This check runs last, so a "Contract Bill Format" selection always ends with
                // code 1 and the "BillFormat" option type.
                if (cboSelectionCriteria.Text.Contains("Contract Bill Format")) { optionType = "BillFormat"; tnAnglselection = 1; }
                // Text that is not numeric or lies outside the Int16 range throws here, and the
                // catch below handles it.
                int ccopies = Convert.ToInt16(nspnTotcopies.Text);
                bool lastTradedDate = cboSelectionCriteria.Text.Contains("Last Traded Date");
                String deliveryContract = (ccboDelStatus.SelectedItem as Model.tblld).Str1;
                Int32 printHead = cboSelectionCriteria.Text.Contains("Print At H.O.") ? 1 : 0;
                Int32 nSegFlag = ccboSegment.SelectedIndex;
                int clearcorp = chkEnableclearcorp.IsChecked.GetValueOrDefault() == true ? 1 : 0;

                // A new client is created on each call. The handler is attached before
                // MergedContractAsync so the completion event is not missed.
                _ReportData = ServiceFactory.CreateMyReportsClient();
                _ReportData.MergedContractCompleted += new EventHandler<MergedContractCompletedEventArgs>(mClient_MergedContractCompleted);
                // The service expects tnEntirecontract and the contract-number range before
                // tnIgnoresubbroker. Empty strings fill the slots that get no value. The last two
                // flags come from the selection-criteria text.
                _ReportData.MergedContractAsync(tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, tcClientfilter,
                    tcExchangefilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, "",
            tnIgnoreinstitution, txtFrom, txtTo, Bomexchangewise, deliveryContract, printHead, lastTradedDate, "", "", "", "", "", (ccboSendOutput.SelectedItem as Model.tblld).Str1, path, sType, optionType, ccopies, gstContract, nSegFlag, clearcorp, cboSelectionCriteria.Text.Contains("Exclude GST Clients") ? 1 : 0, cboSelectionCriteria.Text.Contains("Only QR Code Clients") ? 1 : 0, vUserState);
            }

            catch (Exception ex)
            {
                // A date text that is not in dd/MM/yyyy form, or a combo box with no selected
                // item, ends up here, and the error is written to the log.
                IsLoading = false;
                grdCntrctDtls.ShowLoadingPanel = false;
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Saves the zip bytes held in ZipStream exactly as they are; nothing is compressed here.
        /// </summary>
        private void DownLoadDosFile(Model.clsZipFile ex)
        {
            byte[] A = ex.ZipStream;
            ErrorWindow.Result q = AppControls.MessageHelper.Show("Would you like to save the Contract File. Click OK to Save Files.", "Client List", MsgBoxBtnType.OKCancel);
            try
            {
                SaveFileDialog lsaveFile = new SaveFileDialog();
                lsaveFile.DefaultExt = "*.zip";
                lsaveFile.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                // Only the ".txt" part of the name is changed, so "C01.txt" becomes "C01.zip" and
                // a name without ".txt" is kept as it is.
                lsaveFile.DefaultFileName = ex.ZipName.Replace(".txt", ".zip");
                lsaveFile.FilterIndex = 1;
                if (lsaveFile.ShowDialog() == true)
                {
                    // Closing the writer also closes the stream from OpenFile and releases the
                    // chosen file.
                    BinaryWriter Writer = new System.IO.BinaryWriter(lsaveFile.OpenFile());
                    Writer.Write(A);
                    Writer.Close();

                    ErrorWindow.Result m = AppControls.MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OK);
                    // The saved archive is opened for unzipping only when the user clicks OK on
                    // the success message.
                    if (m == ErrorWindow.Result.OK)
                        DeCompressor.UnZipFileOpen(lsaveFile.FileName);
                }
            }
            catch (Exception xi)
            {
                // Save errors are shown to the user and not written to the error log as in
                // GenerateMergedReportPreview.
                AppControls.MessageHelper.Show(xi.Message, "Error");
            }

        }
        #endregion
    }
}
