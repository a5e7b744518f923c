/*
 * These handlers finish two asynchronous report-service calls on the cross-month compare screen.
 * Each first stops the flipper timer, clears the busy indicator and re-enables the preview and
 * print-file buttons, so the screen is usable again whether or not the call failed. The levies
 * handler turns the current filter selections into heading captions, builds a pipe-delimited
 * reportTypeName, unzips the returned XML and opens an ExtraChargesLevies report with those
 * captions as parameters. The DOS-file handler maps the chosen output mode to a numeric code and
 * hands the returned archive to PrintFactory.PrintData.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using AppControls;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.RangeControl;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using DevExpress.XtraReports.UI;
using System.IO;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using Xceed.Wpf.Toolkit;
using FenraTo.Web.Reports;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl
    {
        /// <summary>
        /// Completion callback for getExtraLevies; e.Result carries the zipped report data whose
        /// ZipName drives both the file name in the header string and the report's lcFileName
        /// parameter.
        /// </summary>
        void loRptLevies_getExtraLeviesCompleted(object sender, FenraTo.ReportDataProxy.getExtraLeviesCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                bsyIndctr.IsBusy = false;
                BtnBasic.EnableButton(ButtonType.BtnPreview, true);
                BtnBasic.EnableButton(ButtonType.BtnPrintFile, true);
                // When ErrorHandle returns false, the text fields and check-edit states are
                // restored and the method exits before any caption, file or report is built.
                if (!DeCompressor.ErrorHandle(e.Error, "Message Box", null, ""))
                {
                    TextEnableDisable(true);
                    CheckEditClick();
                    return;
                }
                #region split multipla Items
                // Each filter's text is split on commas; three or more items are shortened to the
                // first three plus "...", so "A,B,C,D" becomes "A,B,C...", while one or two items
                // keep the full text.
                string[] lsMemberItem = ((TextEditBase)cbcExchange).Text.Split(',');
                lcExch = new List<string>(lsMemberItem);
                lcSelExch = string.Empty;
                if (lcExch.Count > 2)
                    lcSelExch = lsMemberItem[0] + "," + lsMemberItem[1] + "," + lsMemberItem[2] + "...";
                else
                    lcSelExch = ((TextEditBase)cbcExchange).Text;

                string[] lsBranchGrpItem = ((TextEditBase)cbcBookType).Text.Split(',');
                lcBook = new List<string>(lsBranchGrpItem);
                lcSelBook = string.Empty;
                if (lcBook.Count > 2)
                    lcSelBook = lsBranchGrpItem[0] + "," + lsBranchGrpItem[1] + "," + lsBranchGrpItem[2] + "...";
                else
                    lcSelBook = ((TextEditBase)cbcBookType).Text;

                string[] lsZoneItem = ((TextEditBase)cbcZone).Text.Split(',');
                lcZone = new List<string>(lsZoneItem);
                lcSelZone = string.Empty;
                if (lcZone.Count > 2)
                    lcSelZone = lsZoneItem[0] + "," + lsZoneItem[1] + "," + lsZoneItem[2] + "...";
                else
                    lcSelZone = ((TextEditBase)cbcZone).Text;

                string[] lsRegionItem = ((TextEditBase)leRegion).Text.Split(',');
                lcRegion = new List<string>(lsRegionItem);
                lcSelRegion = string.Empty;
                if (lcRegion.Count > 2)
                    lcSelRegion = lsRegionItem[0] + "," + lsRegionItem[1] + "," + lsRegionItem[2] + "...";
                else
                    lcSelRegion = ((TextEditBase)leRegion).Text;

                string[] lsBranchItem = ((TextEditBase)leBranch).Text.Split(',');
                lcBranch = new List<string>(lsBranchItem);
                lcSelBranch = string.Empty;
                if (lcBranch.Count > 2)
                    lcSelBranch = lsBranchItem[0] + "," + lsBranchItem[1] + "," + lsBranchItem[2] + "...";
                else
                    lcSelBranch = ((TextEditBase)leBranch).Text;

                string[] lsProductItem = ((TextEditBase)cbcProdCat).Text.Split(',');
                lcProduct = new List<string>(lsProductItem);
                lcSelProduct = string.Empty;
                if (lcProduct.Count > 2)
                    lcSelProduct = lsProductItem[0] + "," + lsProductItem[1] + "," + lsProductItem[2] + "...";
                else
                    lcSelProduct = ((TextEditBase)cbcProdCat).Text;
                #endregion

                // A checked "entire" box or a disabled selector overrides the shortened list with
                // an "All ..." caption.
                lcExchMessage = chkEntireExch.IsChecked == true ? "All Exchange" : lcSelExch;
                lcZoneMessage = cbcZone.IsEnabled == false ? "All Zone" : lcSelZone;
                lcRegionMessage = leRegion.IsEnabled == false ? "All Region" : lcSelRegion;
                lcBranchMessage = leBranch.IsEnabled == false ? "All Branch" : lcSelBranch;
                lcBookTypeMessage = chkBookType.IsChecked == true ? "All Book Type" : lcSelBook;
                
                // The settlement range is blanked by comparing against the literal "All Exchange"
                // caption set above, so changing that caption text would stop the blanking.
                lcSettlementfrom= lcExchMessage == "All Exchange" ? "" : tnStartsettlement.ToString();
                lcSettlementto = lcExchMessage == "All Exchange" ? "" : tnEndSettlement.ToString();
                // The stored name points at the XML file that the unzip step below extracts, not
                // at the original text name.
                lcFile = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");

                reportTypeName = string.Empty;
                // The controls are restored on the success path too, because the early return
                // above covers only failure.
                TextEnableDisable(true);
                CheckEditClick();
                // Fields are joined in a fixed order with "|" separators, and reportTypeName was
                // just reset so the string starts with the report number.
                this.reportTypeName = reportTypeName + lcReportNo + "|" +
                                      string.Format("{0}", lcFile) + "|" + CurrentCompany.Telnofen + "|" +
                                      CurrentCompany.FinancialYear + "|" + lcExchMessage + "|" + lcBookTypeMessage + "|" +
                                      lcZoneMessage + "|" + lcRegionMessage + "|" + lcBranchMessage + "|" + lcCodeHeading + "|" + lcNameHeading + "|"
                                      + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME + "|" + lcSettlementfrom + "|" + lcSettlementto + "|" + lcClientCode +
                                      "|" + lcClientName;
                
                CrossMonthPrintFile.Hide();
                // The archive is unzipped before the report is created, so the XML exists when the
                // report reads it.
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                var lxReport = new ExtraChargesLevies();
                // Example: a ZipName of "X.zip" gives "X,<run date>,<run date>", the run date
                // appearing twice.
                lxReport.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "") + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNDATE; ;
                lxReport.Parameters["hdReportNo"].Value = lcReportNo;
                lxReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                lxReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                lxReport.Parameters["hdExchange"].Value = lcExchMessage;
                lxReport.Parameters["hdBookType"].Value = lcBookTypeMessage;
                lxReport.Parameters["hdZone"].Value = lcZoneMessage;
                lxReport.Parameters["hdRegion"].Value = lcRegionMessage;
                lxReport.Parameters["hdBranch"].Value = lcBranchMessage;
                lxReport.Parameters["hdSettlement"].Value = lcSettlementfrom;
                lxReport.Parameters["hdSettlementTo"].Value = lcSettlementto;
                lxReport.Parameters["tnAngleselection"].Value = tnAngleSelect;
                // The ReportModel is constructed only for its effect; no reference to it is kept
                // here.
                new ReportModel(lxReport, this, null, true);
            }
            catch (Exception exp)
            {
                // Failures are only logged, with the method name, and are not shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion callback for getExtraLeviesDosFile, used for printer, file or DOS-preview
        /// output rather than the on-screen report.
        /// </summary>
        void loWebSrv_getExtraLeviesDosFileCompleted(object sender, getExtraLeviesDosFileCompletedEventArgs e)
        {
            try
            {
                // Unlike the levies handler, the controls are restored before the error check, so
                // both outcomes share this step.
                myFlipper.StopTimer();
                bsyIndctr.IsBusy = false;
                TextEnableDisable(true);
                CheckEditClick();
                BtnBasic.EnableButton(ButtonType.BtnPreview, true);
                BtnBasic.EnableButton(ButtonType.BtnPrintFile, true);
                // Printing happens only when ErrorHandle reports success.
                if (DeCompressor.ErrorHandle(e.Error, "Message Box", null, ""))
                {
                    int RadioSelCount = 0;
                    // Output modes map to codes 1, 2 and 4; any other text leaves 0 and is still
                    // passed to PrintData.
                    if (cboOutPut.Text == "Printer")
                        RadioSelCount = 1;
                    else if (cboOutPut.Text == "File")
                        RadioSelCount = 2;
                    else if (cboOutPut.Text == "Dos Preview")
                        RadioSelCount = 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, RadioSelCount, cboOutPut, true);
                }
            }
            catch (Exception exp)
            {
                // Here exceptions are shown to the user instead of being written to the error log.
                MessageHelper.Show(exp.Message);
            }
        }
    }
}
