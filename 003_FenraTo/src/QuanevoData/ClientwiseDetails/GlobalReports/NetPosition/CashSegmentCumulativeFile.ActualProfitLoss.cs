/*
 * Handles the service callback that delivers the actual profit-loss output for the cash segment
 * cumulative window, and turns that output into a shown report. It downloads and unzips the XML
 * file the service names, then fills report parameters from the shared `_objSpecParam` settings
 * and the current company. A fixed set of option types build a report object locally and pass it
 * to `ReportModel`, and every other option type opens a server-side report through
 * `ReportPreviewModel` and `ReportProgressBar`. The window closes once a report has been handed
 * off or an exception has been logged.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using FenraTo.ReportDataProxy;
using FenraTo.LDErrorWriter;
using System.Diagnostics;
using System.Reflection;
using System.ServiceModel;
using System.Data;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.Wizard;
using Core = DevExpress.DocumentServices.ServiceModel.Core;
using DevExpress.DocumentServices.ServiceModel.DataContracts;
using DevExpress.Xpf.Core.ServerMode;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        /// <summary>
        /// Runs once per service request: the handler removes itself on entry, so a later request
        /// has to subscribe it again before calling the service.
        /// </summary>
        private void objservice_getWinActualprofitlossCompleted(object sender, getWinActualprofitlossCompletedEventArgs e)
        {
            try
            {
                // The busy indicator is cleared before anything else, so it also stops on the
                // no-data return and when an exception is caught.
                biNotioanlPrint.IsBusy = false;
                objservice.getWinActualprofitlossCompleted -= new EventHandler<getWinActualprofitlossCompletedEventArgs>(objservice_getWinActualprofitlossCompleted);
                // Processing goes on only when `ErrorHandle` returns true; otherwise nothing more
                // happens and the window stays open.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // An empty output name means nothing was produced, so the user is told and the
                    // method returns without closing the window.
                    if (string.IsNullOrEmpty(e.p_OutputType))
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
					string FileName = string.Empty;
                        FileName = e.p_OutputType;
                    
                    // For this option the output name holds several pieces joined by '|', and only
                    // the first non-empty piece names the file; for example "abc|def" gives "abc",
                    // and "|abc" also gives "abc" because empty entries are dropped.
                    if (OptionType.Equals("alcader251"))
                    {
                        FileName = Convert.ToString(e.p_OutputType.Split(new string[] { "|" }, StringSplitOptions.RemoveEmptyEntries).GetValue(0));
                    }
                    // The download is requested with ".xml" added to the name; the unzip and
                    // rename below run only when the name isn't blank and the service returned a
                    // file.
                    Model.clsZipFile zfile = objservice.DownloadFile(FileName + ".xml");
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        if (zfile != null)
                        {
                            DeCompressor.UnZipFile(zfile, ".xml");
                            // After unzipping, the file in the download folder named like the zip
                            // with ".zip" in place of ".xml" is renamed to FileName.xml; if that
                            // target already exists, `File.Move` throws and the catch block closes
                            // the window.
                            File.Move(bllBase.getDownloadPath() +  zfile.ZipName.Replace(".xml",".zip"), bllBase.getDownloadPath() + FileName + ".xml");
                        }
                    }

                    // These six option types build the report object on the client; all others use
                    // the server preview in the else branch.
                    if (OptionType.Equals("glnocade1338") || OptionType.Equals("scnofo2485") || OptionType.Equals("alcader1375") || OptionType.Equals("alcader253") || OptionType.Equals("alcader251") || OptionType.Equals("Sglobal290"))
                    {
                        string[] tcExchangecode = _objSpecParam.tcExchangecode.Split(',');
                        string[] tcBooktypecode = _objSpecParam.tcBooktypecode.Split(',');

                        // Declared `dynamic` because the branches below create unrelated report
                        // classes, and each `Parameters` lookup is resolved at run time against
                        // whichever class was created.
                        dynamic RptClientDeliSpecValCashSegRpt = null;

                        // For "alcader251" the report class depends on the report format box ("A"
                        // or "B"); any other format leaves the variable null, and the first
                        // `Parameters` access then throws into the catch block.
                        if (OptionType.Equals("glnocade1338") || OptionType.Equals("scnofo2485"))
                            RptClientDeliSpecValCashSegRpt = new FenraTo.Web.Reports.DervSegCostBase();
                        else if (OptionType.Equals("alcader1375"))
                            RptClientDeliSpecValCashSegRpt = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition.CashSegmentDetail();
                        else if (OptionType.Equals("alcader253"))
                            RptClientDeliSpecValCashSegRpt = new FenraTo.Web.Reports.ClientDeliSpecValCashSegRpt();
                        else if (OptionType.Equals("alcader251") && cboReportFormat.Text.Trim() == "B")
                            RptClientDeliSpecValCashSegRpt = new FenraTo.Web.Reports.ClientDeliSpecValCashHIFI();
                        else if ((OptionType.Equals("alcader251") && cboReportFormat.Text.Trim() == "A") || OptionType.Equals("Sglobal290"))
                            RptClientDeliSpecValCashSegRpt = new FenraTo.Web.Reports.ClientDeliSpecValCashSegRpt();

                        // These parameters are set without null checks, so the report class must
                        // define each of them; `lcFileName` gets the full output name, not the
                        // first piece split off above.
                        if (OptionType.Equals("alcader1375"))
                        {
                            RptClientDeliSpecValCashSegRpt.Parameters["lcFileName"].Value = e.p_OutputType;
                            RptClientDeliSpecValCashSegRpt.Parameters["CustomeParameter"].Value = this.OptionType + "," + _objSpecParam.tnPageSkip;
                            RptClientDeliSpecValCashSegRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                            RptClientDeliSpecValCashSegRpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                            RptClientDeliSpecValCashSegRpt.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim();
                            RptClientDeliSpecValCashSegRpt.Parameters["CompanyAdd2"].Value = CurrentCompany.address2.Trim();
                        }
                        // Each lookup is checked for null because the report classes created above
                        // don't all define the same parameters.
                        if (OptionType.Equals("alcader253") || (OptionType.Equals("alcader251") && cboReportFormat.Text.Trim() == "B"))
                        {
                            if (RptClientDeliSpecValCashSegRpt.Parameters["tcExchangeFull"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["tcExchangeFull"].Value = _objSpecParam.tcExchangecode;

                            if (RptClientDeliSpecValCashSegRpt.Parameters["tnIgnoreFirmNumber"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["tnIgnoreFirmNumber"].Value = _objSpecParam.tnIgnorefirmnumber;

                            if (RptClientDeliSpecValCashSegRpt.Parameters["tcFirmNumber"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["tcFirmNumber"].Value = _objSpecParam.tcFirmFilter;

                            if (RptClientDeliSpecValCashSegRpt.Parameters["ldStartdt"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["ldStartdt"].Value = _objSpecParam.tdStartdate;

                            if (RptClientDeliSpecValCashSegRpt.Parameters["ldEnddt"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["ldEnddt"].Value = _objSpecParam.tdEnddate;
                        }

                        if (OptionType.Equals("alcader253") || (OptionType.Equals("alcader251") || OptionType.Equals("Sglobal290")))
                        {
                            if (RptClientDeliSpecValCashSegRpt.Parameters["tnClientPageSkip"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["tnClientPageSkip"].Value = _objSpecParam.tnPageSkip;
                        }

                       

                        // The local report reads its data from the XML named here, which for
                        // "alcader251" is only the first '|' piece of the output name.
                        if (RptClientDeliSpecValCashSegRpt.Parameters["XMLCLIENTSPEC"] != null)
                            RptClientDeliSpecValCashSegRpt.Parameters["XMLCLIENTSPEC"].Value = FileName;

                        // The label reads "All" when the whole exchange set was chosen; with three
                        // codes or fewer the raw comma string is shown unchanged ("A,B" stays
                        // "A,B"), and with more only the first three are shown, e.g. "A,B,C,D"
                        // becomes "A, B, C...".
                        if (RptClientDeliSpecValCashSegRpt.Parameters["tcExchange"] != null)
                            RptClientDeliSpecValCashSegRpt.Parameters["tcExchange"].Value = (_objSpecParam.tnEntireexchange == 1) ? "All" : (tcExchangecode.Count() <= 3) ? _objSpecParam.tcExchangecode : tcExchangecode[0] + ", " + tcExchangecode[1] + ", " + tcExchangecode[2] + "...";

                        // Book types use the same "All", three-or-fewer, or first-three-plus-"..."
                        // rule as the exchange label above.
                        if (RptClientDeliSpecValCashSegRpt.Parameters["tcBookType"] != null)
                            RptClientDeliSpecValCashSegRpt.Parameters["tcBookType"].Value = (_objSpecParam.tnEntirebooktype == 1) ? "All" : (tcBooktypecode.Count() <= 3) ? _objSpecParam.tcBooktypecode : tcBooktypecode[0] + ", " + tcBooktypecode[1] + ", " + tcBooktypecode[2] + "...";

                        if (RptClientDeliSpecValCashSegRpt.Parameters["tdFromdate"] != null)
                            RptClientDeliSpecValCashSegRpt.Parameters["tdFromdate"].Value = _objSpecParam.tdStartdate.ToString("dd/MM/yyyy");

                        if (RptClientDeliSpecValCashSegRpt.Parameters["tdTodate"] != null)
                            RptClientDeliSpecValCashSegRpt.Parameters["tdTodate"].Value = _objSpecParam.tdEnddate.ToString("dd/MM/yyyy");



                        if (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336"))
                        {
                            if (RptClientDeliSpecValCashSegRpt.Parameters["tcOptionType"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["tcOptionType"].Value = this.OptionType + "," + _objSpecParam.tnPageSkip;
                        }
                        else
                        {
                            if (RptClientDeliSpecValCashSegRpt.Parameters["tcOptionType"] != null)
                                RptClientDeliSpecValCashSegRpt.Parameters["tcOptionType"].Value = this.OptionType;
                        }

                        // The window title is chosen by option type in order, and an option that
                        // matches none of the tests gets an empty title.
                        new ReportModel(RptClientDeliSpecValCashSegRpt, this._TransactionsScreen, 
                        (OptionType.Equals("alcader251") || OptionType.Equals("alcader1375") || OptionType.Equals("alcader253")) ? "CLIENT DELI.+ SPEC." : OptionType.Equals("Sglobal290") ? "SCRIP WISE DELI.+ SPEC." : (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336")) ? "Transaction wise Profit-Loss" : (OptionType.Equals("glnocade1338") || OptionType.Equals("scnofo2485")) ? "G. DERI. NET" : string.Empty);

                        // Only for "glnocade1338": a client code that is blank or longer than 10
                        // characters is replaced with `lcClientFilter`, and the screen's account
                        // box is updated only while it is visible.
                        if (OptionType.Equals("glnocade1338"))
                            if(string.IsNullOrWhiteSpace(this._objCashSegmentFilterCriteria.OOWNCODE) || this._objCashSegmentFilterCriteria.OOWNCODE.Length > 10)
                        {
                            _objCashSegmentFilterCriteria.OOWNCODE = lcClientFilter;
                            if (this._TransactionsScreen.ctxtAccCode.Visibility == Visibility.Visible)
                                this._TransactionsScreen.ctxtAccCode.EditValue = _objCashSegmentFilterCriteria.OOWNCODE;
                        }


                       
                    }
                    else
                    {
                        // The server report is looked up by this name; an option type that matches
                        // none of these tests leaves it empty.
                        string serviceName = string.Empty;
                        if (OptionType.Equals("alcader251") && cboReportFormat.Text.Trim() == "B")
                            serviceName = "LDMain.Web.Reports.ClientDeliSpecValCashHIFI";
                        else if ((OptionType.Equals("alcader251") && cboReportFormat.Text.Trim() == "A") || OptionType.Equals("Sglobal290"))
                            serviceName = "LDMain.Web.Reports.ClientDeliSpecValCashSegRpt";
                        else if (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336"))
                            serviceName = "LDMain.Web.Reports.ProLossTransSegmentRpt";

                        ReportPreviewModel model = new ReportPreviewModel()
                        {
                            ReportName = serviceName,
                            ServiceClientFactory = ReportServiceFactory.Instance
                        };
                       
                        // Unlike the local path, the server report receives the full output name,
                        // including any '|' pieces.
                        model.Parameters["XMLCLIENTSPEC"].Value = e.p_OutputType;

                        string[] tcExchangecode = _objSpecParam.tcExchangecode.Split(',');
                        string[] tcBooktypecode = _objSpecParam.tcBooktypecode.Split(',');

                        // These parameters are indexed directly with no null checks, so the named
                        // server report must declare every one of them.
                        if (OptionType.Equals("alcader251") && cboReportFormat.Text.Trim() == "B")
                        {
                            model.Parameters["tcExchangeFull"].Value = _objSpecParam.tcExchangecode;
                            model.Parameters["tnIgnoreFirmNumber"].Value = _objSpecParam.tnIgnorefirmnumber;
                            model.Parameters["tcFirmNumber"].Value = _objSpecParam.tcFirmFilter;
                            model.Parameters["ldStartdt"].Value = _objSpecParam.tdStartdate;
                            model.Parameters["ldEnddt"].Value = _objSpecParam.tdEnddate;
                        }

                        // Client page skip is set for both "A" and "B" formats of "alcader251" as
                        // well as for "Sglobal290".
                        if (OptionType.Equals("alcader251") || OptionType.Equals("Sglobal290"))
                        {
                            model.Parameters["tnClientPageSkip"].Value = _objSpecParam.tnPageSkip;
                        }

                        // Same "All", three-or-fewer, or first-three-plus-"..." labelling as in
                        // the local branch.
                        model.Parameters["tcExchange"].Value = (_objSpecParam.tnEntireexchange == 1) ? "All" : (tcExchangecode.Count() <= 3) ? _objSpecParam.tcExchangecode : tcExchangecode[0] + ", " + tcExchangecode[1] + ", " + tcExchangecode[2] + "...";
                        model.Parameters["tcBookType"].Value = (_objSpecParam.tnEntirebooktype == 1) ? "All" : (tcBooktypecode.Count() <= 3) ? _objSpecParam.tcBooktypecode : tcBooktypecode[0] + ", " + tcBooktypecode[1] + ", " + tcBooktypecode[2] + "...";
                        model.Parameters["tdFromdate"].Value = _objSpecParam.tdStartdate.ToString("dd/MM/yyyy");
                        model.Parameters["tdTodate"].Value = _objSpecParam.tdEnddate.ToString("dd/MM/yyyy");

                        // For these two option types the page skip value is appended after a
                        // comma, so the report receives "option,pageSkip".
                        if (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336"))
                            model.Parameters["tcOptionType"].Value = this.OptionType + "," + _objSpecParam.tnPageSkip;
                        else
                            model.Parameters["tcOptionType"].Value = this.OptionType;

                        // This title chain tests fewer option types than the local one, and an
                        // unmatched option type gets an empty title.
                        ReportProgressBar.ShowReport(model, _TransactionsScreen, (OptionType.Equals("alcader251") || OptionType.Equals("alcader253") ) ? "CLIENT DELI.+ SPEC." : OptionType.Equals("Sglobal290") ? "SCRIP WISE DELI.+ SPEC." : (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336")) ? "Transaction wise Profit-Loss": string.Empty, true);
                    }

                    // Reached only after a report has been handed off; the no-data return and a
                    // false `ErrorHandle` result leave the window open.
                    Close();
                }
            }
            catch (Exception ex)
            {
                // On any exception the window is closed first, then the message, stack trace and
                // this method's name are written to the error log.
                Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
    }

}
