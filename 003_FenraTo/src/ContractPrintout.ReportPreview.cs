/*
 * Builds a pipe-delimited parameter string from the contract selection, then sends it one of two
 * ways depending on the chosen output. For PDF it goes to a duplex web service that mails the
 * report asynchronously while a progress window is shown. Otherwise the string is split, a report
 * class is chosen by its fifth field, that report's parameters are filled from the string and the
 * form, and it is handed to ReportModel for on-screen preview. Any exception thrown along either
 * path is logged and shown to the user.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows;
using AppControls;
using DevExpress.Mvvm.Native;
using FenraTo.DuplexProxy;
using FenraTo.LDErrorWriter;
using FenraTo.Web.Reports;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for ContractPrintout.xaml
    /// </summary>
    public partial class ContractPrintout : BaseControl, IBaseControl
    {
        public void LoadReportPreview(string tcExchangecode, string tcGroupName, string tcBooktypecode, string tnSettlement,
            string tcExchangeOperation, string tcFileName, int tnRptTabCntr, double tnSortorder, string tcWAPOperation)
        {
            try
            {

                // The rest of the method depends on this string's layout: the preview branch reads
                // field 1 and field 4. A string with fewer than five fields makes the index access
                // throw, and the catch below handles it.
                string lcParameters = ReportStringGeneration(tcExchangecode, tcGroupName, tcBooktypecode, tnSettlement,tcExchangeOperation,
                                                             tcFileName, tnRptTabCntr, tnSortorder, tcWAPOperation);

                // The match is on the exact display text "PDF". Every other output choice,
                // including an empty one, takes the local preview path.
                if (ccboSendOutput.DisplayText == "PDF")
                {
                    // A new proxy is stored in the shared loWebSrv field on every call, and the
                    // completion handler is attached to that new instance.
                    loWebSrv = ServiceFactoryDuplex.CreateDuplex();
                    loWebSrv.SendContractReportMailCompleted += new EventHandler<SendContractReportMailCompletedEventArgs>(loWebSrv_SendContractReportMailCompleted);
                    // The mail request completes asynchronously. The progress window shown below
                    // stays open until the completion handler runs, and a failed call surfaces
                    // there rather than in this catch.
                    loWebSrv.SendContractReportMailAsync(lcParameters, "");
                    showProgWindow();
                }
                else
                {
                    // The special message is read here because it is only needed on the preview
                    // path.
                    string lcSpecialMessage = ((DevExpress.Xpf.Editors.TextEditBase)(this.ctxtSpecialMessage)).Text;

                    string lcParameters2 = lcParameters;
                    string[] spllitValue;
                    // StringSplitOptions.None keeps empty fields, so positions stay fixed. For
                    // example, "a||b|c|d" splits into five elements and field 4 is still "d".
                    spllitValue = lcParameters2.Split(new[] { "|" }, StringSplitOptions.None);
                    // The report is declared dynamic so that Parameters on whichever report class
                    // is chosen is bound at run time. NSECashContract is the fallback when field 4
                    // matches none of the names below.
                    dynamic rptExec = new NSECashContract();
                    // The comparison is exact and case-sensitive. Field 4
                    // "LDMain.Web.Reports.SLBMContract" selects SLBMContract, and any unmatched
                    // value leaves the NSECashContract default in place.
                    if (spllitValue[4] == "LDMain.Web.Reports.ConsolidatedContract")
                        rptExec = new ConsolidatedContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.SLBMContract")
                        rptExec = new SLBMContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.SLBM_BSE_Contract")
                        rptExec = new SLBM_BSE_Contract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.ACECommodity")
                        rptExec = new ACECommodity();
                    else if (spllitValue[4] == "LDMain.Web.Reports.BSECashContract")
                        rptExec = new BSECashContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.BSEM_MutualContract")
                        rptExec = new BSEM_MutualContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.BSEFutureContract")
                        rptExec = new BSEFutureContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.ICEXContract")
                        rptExec = new ICEXContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.CALTATRAContract")
                        rptExec = new CALTATRAContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.CALTATRACurrencyContractNew")
                        rptExec = new CALTATRACurrencyContractNew();
                    else if (spllitValue[4] == "LDMain.Web.Reports.CALTATRADerivativesContract")
                        rptExec = new CALTATRADerivativesContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NSECashContract")
                        rptExec = new NSECashContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NSEM_MutualContract")
                        rptExec = new NSEM_MutualContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NCDXContract_Britevan")
                        rptExec = new NCDXContract_Britevan();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NCDXCommodities")
                        rptExec = new NCDXCommodities();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NMCEContract")
                        rptExec = new NMCEContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NSECurrencyContract")
                        rptExec = new NSECurrencyContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NSEFutureContract")
                        rptExec = new NSEFutureContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.NSELSPOTContract")
                        rptExec = new NSELSPOTContract();
                    else if (spllitValue[4] == "LDMain.Web.Reports.USEContract")
                        rptExec = new USEContract();


                    // Each parameter name must exist on the chosen report. Only the file name is
                    // passed, so "C:\data\a.xml" becomes "a.xml".
                    rptExec.Parameters["pcXmlFileName"].Value = System.IO.Path.GetFileName(tcFileName);
                    rptExec.Parameters["tcTelnoFen"].Value = spllitValue[1];
                    rptExec.Parameters["tdReportDate"].Value = this.dtpTranDate.DateTime;
                    rptExec.Parameters["tnSortingOrder"].Value = tnSortorder;
                    rptExec.Parameters["tcSpecialMessage"].Value = lcSpecialMessage;
                    // The flag is "Y" only when the selection text contains "Alternate Colour"
                    // with that exact casing, and "N" otherwise.
                    rptExec.Parameters["pAlternateColour"].Value = ((DevExpress.Xpf.Editors.TextEditBase)(this.cboSelectionCriteria)).Text.Contains("Alternate Colour") ? "Y" : "N";

                    // The preview title joins the exchange code, book type code and settlement
                    // with " / ". A null in any of them makes the ToString call throw, which the
                    // catch below handles.
                    dynamic res = new ReportModel(rptExec, this, tcExchangecode.ToString() + " / " + tcBooktypecode.ToString() + " / " + tnSettlement.ToString());
                }


            }
            catch (Exception ex)
            {
                // Errors are logged with the method name and their message is shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                MessageHelper.Show(ex.Message);
            }
        }




    }
}
