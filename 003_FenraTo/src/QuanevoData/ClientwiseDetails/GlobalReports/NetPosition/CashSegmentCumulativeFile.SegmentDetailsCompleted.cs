/*
 * Handles the completion of the asynchronous cash segment details query. Once the error check
 * passes, it picks a report for the current option type, fills in its company, account, date and
 * file parameters, and shows it. Option types in the long list get a local report object, and the
 * server result file is first downloaded, unzipped and renamed. All other option types go through
 * a ReportPreviewModel shown by ReportProgressBar. The client filter code is then reset when it is
 * blank or longer than ten characters, and the window closes whether the handler succeeds or
 * throws.
 */
using DevExpress.XtraReports.UI;
using AppControls;
using FenraTo.ReportDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
using System;
using System.Windows;
using Xceed.Wpf.Toolkit;
using FenraTo.LDErrorWriter;
using System.Reflection;

using Model;
using DevExpress.Xpf.Printing;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition;
namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        /// <summary>
        /// Runs when getCashSegmentDetails completes; e.Result holds the base name of the generated
        /// data file, without an extension, and is also passed to the report as lcFileName.
        /// </summary>
        private void objQuery_getCashSegmentDetailsCompleted(object sender, getCashSegmentDetailsCompletedEventArgs e)
        {
            try
            {
                // Busy indicators are cleared before the error check, so they stop even when the
                // query failed and no report is shown.
                _TransactionsScreen.IsLoading = false;
                biNotioanlPrint.IsBusy = false;
                // Report building happens only when ErrorHandle returns true for e.Error;
                // otherwise the method goes straight to closing the window.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // A null IsChecked counts as unchecked, giving "0".
                    string Pageskip = chkPageSkip.IsChecked == true ? "1" : "0";
                    string ReportName = "Net Position for the year";
                    ReportPreviewModel objModel = new ReportPreviewModel();
                    // Only objModel is changed here, and that model is used only in the else
                    // branch below, which this option type always reaches because it is not in the
                    // long list.
                    if (OptionType == "glnocade2594")
                    {
                        _TransactionsScreen.IsLoading = false;
                        ReportName = "Derivatives Bill Breakup";
                        objModel.ReportName = "LDMain.Report.QueryData.ClientwiseDetails.GlobalReports.NetPosition.DerivBillBreakup";
                        objModel.ServiceClientFactory = ReportServiceFactory.Instance;
                    }
                    // Each value accepted here matches exactly one of the class branches below,
                    // tested against the same property, so objNew is never left null.
                    if (_TransactionsScreen.OptionType == "glnocade235" || OptionType == "glnocade1575" || _TransactionsScreen.OptionType == "Famgobnet383" || _TransactionsScreen.OptionType == "glnocade237" || OptionType == "glnocade1577" || _TransactionsScreen.OptionType == "PersonalAd2764" || _TransactionsScreen.OptionType == "Famgobnet2742" || _TransactionsScreen.OptionType == "stglnopos2465" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "stglnopos2463" || _TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "glnocade1498" || _TransactionsScreen.OptionType == "ArbitrageO1251" || _TransactionsScreen.OptionType == "glnocade241" || _TransactionsScreen.OptionType == "scnofo287" || _TransactionsScreen.OptionType == "glnocade239" || _TransactionsScreen.OptionType == "glnocade2936" || _TransactionsScreen.OptionType == "Famgobnet385" || _TransactionsScreen.OptionType == "stglnopos2467" || _TransactionsScreen.OptionType == "scnofo285" || OptionType == "glnocade1453" || OptionType == "ArbitrageO1253" || OptionType == "ArbitrageO1672")
                    {
                        // Declared dynamic so the same Parameters code works on whichever report
                        // class is chosen.
                        dynamic objNew = null;
                        if (_TransactionsScreen.OptionType == "glnocade235" || OptionType == "glnocade1575" || _TransactionsScreen.OptionType == "Famgobnet383")
                            objNew = new CashSegCumReport();
                        else if (_TransactionsScreen.OptionType == "glnocade237" || OptionType == "glnocade1577" || _TransactionsScreen.OptionType == "PersonalAd2764" || _TransactionsScreen.OptionType == "Famgobnet2742" || _TransactionsScreen.OptionType == "stglnopos2465" || _TransactionsScreen.OptionType == "scnofo283")
                            objNew = new CashSegmentDetail();
                        else if (_TransactionsScreen.OptionType == "stglnopos2463" || _TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "glnocade1498" || _TransactionsScreen.OptionType == "ArbitrageO1251" || _TransactionsScreen.OptionType == "glnocade241" || _TransactionsScreen.OptionType == "scnofo287")
                            objNew = new CashSegGlobalReport();
                        else if (_TransactionsScreen.OptionType == "glnocade239" || _TransactionsScreen.OptionType == "glnocade2936" || _TransactionsScreen.OptionType == "Famgobnet385" || _TransactionsScreen.OptionType == "stglnopos2467" || _TransactionsScreen.OptionType == "scnofo285" || OptionType == "glnocade1453" || OptionType == "ArbitrageO1253")
                            objNew = new DerivativeSegGlobalRep();
                        else if (OptionType == "ArbitrageO1672")
                            objNew = new ArbitrageCashDerivesSeg();

                        string strActiveFile = e.Result;
                        // With an empty result, no file is downloaded, but the report is still
                        // built with an empty lcFileName.
                        if (!string.IsNullOrWhiteSpace(strActiveFile))
                        {
                            // The ".xml" suffix is added here because e.Result carries no
                            // extension.
                            clsZipFile objzipFile = objservice.DownloadFile(strActiveFile + ".xml");
                            if (objzipFile != null)
                            {
                                bool isStartProcess = false;
                                DeCompressor.UnZipFile(objzipFile, ".xml", isStartProcess);
                                // The unzipped file is renamed to the result name; for example,
                                // ZipName "abc.xml" moves "abc.zip" to "<result>.xml". File.Move
                                // throws if the target already exists, which lands in the catch
                                // block.
                                System.IO.File.Move(bllBase.getDownloadPath() + objzipFile.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + strActiveFile + ".xml");
                            }
                        }

                        // Trim throws on a null address, which also ends in the catch block.
                        objNew.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        objNew.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        objNew.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim();
                        objNew.Parameters["CompanyAdd2"].Value = CurrentCompany.address2.Trim();
                        dynamic objPara = objNew.Parameters["CustomeParameter"];
                        // Comma-joined in a fixed order, for example "glnocade235,A001,Some
                        // Name,1": option type, account code, account name, page-skip flag.
                        objPara.Value = OptionType + "," + ((DevExpress.Xpf.Editors.TextEditBase)_TransactionsScreen.leAccCode).Text + "," + ((DevExpress.Xpf.Editors.TextEditBase)_TransactionsScreen.txtAccName).Text + "," + Pageskip;

                        objNew.Parameters["lcFileName"].Value = e.Result;
                        // Date parameters are set only when the chosen report declares them; the
                        // else branch sets them unconditionally.
                        if (objNew.Parameters["hdFromDate"] != null)
                        {
                            objNew.Parameters["hdFromDate"].Value = ldPrnFromDate;
                        }
                        if (objNew.Parameters["hdToDate"] != null)
                        {
                            objNew.Parameters["hdToDate"].Value = ldPrnDateTo;
                        }

                        // Only these three option types carry the special message.
                        if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade1453")
                            objNew.Parameters["pcSpecialMessage"].Value = _listParam.tcSpecialMessage;

                        // The report, screen and title are handed to the ReportModel constructor;
                        // no reference to the new instance is kept here.
                        new ReportModel(objNew, _TransactionsScreen, ReportName);
                    }
                    else
                    {
                        objModel.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        objModel.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        objModel.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim();
                        objModel.Parameters["CompanyAdd2"].Value = CurrentCompany.address2.Trim();
                        DevExpress.DocumentServices.ServiceModel.IClientParameter objPara = objModel.Parameters["CustomeParameter"];
                        objPara.Value = OptionType + "," + ((DevExpress.Xpf.Editors.TextEditBase)_TransactionsScreen.leAccCode).Text + "," + ((DevExpress.Xpf.Editors.TextEditBase)_TransactionsScreen.txtAccName).Text + "," + Pageskip;
                        objModel.Parameters["lcFileName"].Value = e.Result;
                        objModel.Parameters["hdFromDate"].Value = ldPrnFromDate;
                        objModel.Parameters["hdToDate"].Value = ldPrnDateTo;
                        if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade1453")
                            objModel.Parameters["pcSpecialMessage"].Value = _listParam.tcSpecialMessage;
                        // The final true argument is passed through to
                        // ReportProgressBar.ShowReport.
                        ReportProgressBar.ShowReport(objModel, _TransactionsScreen, ReportName, true);
                    }
                    // A blank owner code, or one longer than ten characters, is replaced with
                    // lcClientFilter; the account code box is updated only while it is enabled.
                    if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE) || _objCashSegmentFilterCriteria.OOWNCODE.Length > 10)
                    {
                        _objCashSegmentFilterCriteria.OOWNCODE = lcClientFilter;
                        if (_TransactionsScreen.ctxtAccCode.IsEnabled)
                            _TransactionsScreen.ctxtAccCode.EditValue = _objCashSegmentFilterCriteria.OOWNCODE;
                    }
                }
                // Reached after a failed error check as well as after a shown report.
                this.Close();
            }
            catch (Exception ex)
            {
                // The window is closed before logging, so any exception still dismisses it, and
                // only the message, stack trace and method name are recorded.
                this.Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
