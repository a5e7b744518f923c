/*
 * Turns the trial balance screen's filter controls into a zoomed financial summary request, and
 * turns completed service results into printed files or report previews. ZoomSelect copies check
 * boxes and text fields into shared fields: the lnEntire flags, the filter strings,
 * tnAngleselection, lcMainHeading, tcMainString and lcIudsstring. It then starts one of three
 * asynchronous service calls, chosen by UserState. The two completion handlers clear the busy
 * indicators and re-enable the controls. One hands a zipped file to PrintFactory for the chosen
 * output; the other fills report header parameters from the same shared filter fields, reading
 * them as they stand when the result arrives.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.XtraReports.UI;
using System.Windows.Threading;
using FenraTo.LDErrorWriter;
using System.Windows.Controls.Primitives;
using FenraTo.Web.Reports;


namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl
    {
        /// <summary>
        /// UserState picks the request. "Preview" asks the report data service for a summary,
        /// "Print" asks the main report service for a DOS file, and any other value asks the main
        /// report service for a summary. The lcReportType parameter is not read here; the two
        /// report type numbers come from check boxes instead.
        /// </summary>
        public void ZoomSelect(string UserState, string lcReportType = "")
        {
            try
            {
                // These are 1 when their check box is ticked and 0 otherwise. They are passed
                // unchanged as the last report type arguments of both summary calls.
                int lcReportType1;
                int lcReportType2;
                lcReportType1 = (chkGrpBreakup.IsChecked == true) ? 1 : 0;
                lcReportType2 = (chkClubMarg.IsChecked == true) ? 1 : 0;

                // For zone and region, a ticked box means every entry is included: the flag is 1
                // and the filter is cleared. Otherwise the text typed in the control becomes the
                // filter.
                if (chkZone.IsChecked == true) { lnEntireZone = 1; lcZoneFilter = string.Empty; }
                else { lnEntireZone = 0; lcZoneFilter = cdZone.Text; }
                if (chkRegion.IsChecked == true) { lnEntireRegion = 1; lcRegionFilter = string.Empty; }
                else { lnEntireRegion = 0; lcRegionFilter = cdRegion.Text; }

                // lcBranchFilter is only assigned when the branch box is unticked; while it is
                // ticked the field keeps whatever value it already held. The exchange flag set
                // here is always replaced by the exchange block just below.
                if (chkBranch.IsChecked == true && chkExchange.IsChecked == true) { lnEntireBranch = 1; lnEntireExchange = 1; }
                else if (chkBranch.IsChecked == true && chkExchange.IsChecked == false) { lnEntireBranch = 1; }
                else if (chkBranch.IsChecked == false) { lnEntireBranch = 0; lcBranchFilter = leBranch.Text; }

                // lnEntireExchange ends up depending only on chkExchange. The exchange filter is
                // cleared when the box is ticked and taken from cbcExchange otherwise.
                if (chkExchange.IsChecked == false) { lnEntireExchange = 0; lcExchangeFilter = cbcExchange.Text; }
                else { lnEntireExchange = 1; lcExchangeFilter = string.Empty; }

                // The firm filter text is always copied from cdFirm, whether or not the firm box
                // is ticked. tnIgnorefirmnumber records the box and later picks between the two
                // FinancialS200 angle values.
                if (chkFirm.IsChecked == false) { tnIgnorefirmnumber = 0; } else { tnIgnorefirmnumber = 1; }
                lcFirmFilter = cdFirm.Text;

                // The product box is ticked just before it is tested, so the next condition takes
                // its first branch. That branch clears the product filter and the extra product
                // clause lcIudsstring.
                chkProduct.IsChecked = true;
                if (chkProduct.IsChecked == true) { lnEntireProduct = 1; lcProductFilter = string.Empty; lcIudsstring = string.Empty; }
                else
                {
                    if (chkProduct.IsChecked == false)
                    {
                        lnEntireProduct = 0;
                        // Each selected product is added to SelectedText as "code-description,".
                        // For example, products 5 Gold and 7 Silver add "5-Gold,7-Silver,".
                        for (int i = 0; i <= cbcProduct.SelectedItems.Count - 1; i++)
                        {
                            string lcProductItem = string.Concat(((Model.GetProductMaster)cbcProduct.SelectedItems[i]).NPRODUCTCODE, "-", ((Model.GetProductMaster)cbcProduct.SelectedItems[i]).CPRODUCTDESCRIPTION);
                            SelectedText = SelectedText + lcProductItem + ",";
                        }
                        if (SelectedText.Length > 0)
                        {

                            // The trailing comma is dropped. Each entry is then split on '-' to
                            // collect the codes and the names into separate comma-terminated
                            // lists. A description that itself contains '-' contributes only the
                            // text before its second dash.
                            this.lcProductSel = SelectedText.Substring(0, SelectedText.Length - 1);
                            string[] split = lcProductSel.Split(new Char[] { ',' });
                            for (int i = 0; i <= split.Count() - 1; i++)
                            {
                                string lcString = string.Empty;
                                lcString += split[i];
                                _ProductCode += lcString.Split('-')[0] + ",";
                                _ProductName += lcString.Split('-')[1] + ",";
                            }
                            if (_ProductCode.Length > 0)
                            {

                                // Trimming the final comma gives lists such as "5,7" and
                                // "Gold,Silver". The code list goes into the SQL-style clause "And
                                // nProductcode in (5,7)".
                                _loProductCode = _ProductCode.Substring(0, _ProductCode.Length - 1);
                                _loProductName = _ProductName.Substring(0, _ProductName.Length - 1);

                            }
                        }
                        if (!string.IsNullOrWhiteSpace(_loProductCode)) { lcProductFilter = _loProductCode; lcIudsstring = "And nProductcode in (" + _loProductCode + ")"; }

                    }
                }

                // Only these zoom option types change the angle selection and heading; any other
                // OptionType keeps the values already in the fields. PeriodicBlZoom appends
                // PreFinancialYear directly to its heading text.
                if (OptionType == "PeriodicBlZoom")
                {
                    tnAngleselection = 2;
                    lcMainHeading = "PERIODICAL FINANCIAL STATUS" + PreFinancialYear;
                }
                if (OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom")
                {

                    // The FinancialS200 zoom types use 134 when the firm box is unticked and 136
                    // when it is ticked.
                    if (tnIgnorefirmnumber == 0)
                        tnAngleselection = 134;
                    else
                        tnAngleselection = 136;

                    lcMainHeading = "GROUP ACCOUNT CLASSFICATION";
                }
                // Both date controls must display dd/MM/yyyy once passed through Helper.year4Dig.
                // Otherwise ParseExact throws FormatException and no request is sent; the catch
                // block below only logs the error.
                var startdate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                var endDate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                if (UserState == "Preview")
                {
                    // The busy indicator stays on until a completion handler or the catch block
                    // turns it off.
                    bsyIndctrs.IsBusy = true;

                    if (OptionType == "PeriodicBlZoom")
                    {
                        tcMainString = lcAccountCode;
                    }
                    // A new report data client is created for each preview. Its completion handler
                    // is subscribed before the asynchronous call starts, so the result is
                    // delivered to loRptSrv_getFinancialsummaryCompleted. The product filter slot
                    // is sent as an empty string.
                    loRptSrv = ServiceFactory.CreateMyReportsClient();
                    loRptSrv.getFinancialsummaryCompleted += new EventHandler<FenraTo.ReportDataProxy.getFinancialsummaryCompletedEventArgs>(loRptSrv_getFinancialsummaryCompleted);
                    loRptSrv.getFinancialsummaryAsync(startdate, endDate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, tcMainString, lcIudsstring, tnIgnorestartdate, lnEntireExchange,
                        lcExchangeFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, "", tnReportOutput, "", OptionType, lcReportType1, lcReportType2, PreFinancialYear, 0, UserState);
                }
                else if (UserState == "Print")
                {

                    // Breakup and balance choices travel as "Y"/"N" flags. The copy count comes
                    // from the spinner converted to a short, so a value outside the Int16 range
                    // throws OverflowException, which goes to the catch block.
                    string tcReportbreakups = chkBreakup.IsChecked == true ? "Y" : "N";
                    string docFileName = ctxtFilename.Text;
                    short copies = System.Convert.ToInt16(spnCopies.Value);
                    string balfilter = chkBal.IsChecked == true ? "Y" : "N";
                    bsyIndctrs.IsBusy = true;
                    if (OptionType == "PeriodicBlZoom")
                    {
                        tcMainString = lcAccountCode;
                    }
                    // The print path reuses whatever client is already stored in loWebSrv rather
                    // than creating one. It adds a handler for getDosFileCompleted before starting
                    // the call.
                    loWebSrv.getDosFileCompleted += new EventHandler<FenraTo.MainReportProxy.getDosFileCompletedEventArgs>(loWebSrv_getDosFileCompleted);
                    loWebSrv.getDosFileAsync(startdate, endDate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, tcMainString, lcIudsstring, tnIgnorestartdate, tnIgnoreExchange,
                   lcExchangeFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lcProductFilter, docFileName, copies, CurrentCompany.Telnofen, tnReportOutput, balfilter, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, lcReportNo, tcReportbreakups, lcReportSelect, PreFinancialYear, UserState);
                }
                else
                {
                    // For the zoom types, tcMainString becomes a condition fragment built around
                    // the account code. For example, lcAccountCode A100 under FinancialS200Zoom
                    // gives " and ldfibs.brcode = 'A100'", and under FinancialS200SumZoom it gives
                    // the same shape on ldfibs.Family. Other option types leave tcMainString
                    // unchanged.
                    IsLoading = true;
                    string balfilter = string.Empty;
                    if (OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom" || OptionType == "PeriodicBlZoom")
                    {
                        if (OptionType == "FinancialS200Zoom")
                            tcMainString = " and ldfibs.brcode = '" + lcAccountCode + "'";
                        else if (OptionType == "FinancialS200SumZoom")
                            tcMainString = " and ldfibs.Family = '" + lcAccountCode + "'";
                        else if (OptionType.Equals("PeriodicBlZoom"))
                        {
                            tcMainString = lcAccountCode;
                            // Only PeriodicBlZoom sends the balance filter on this path; every
                            // other type sends an empty string.
                            balfilter = chkBal.IsChecked == true ? "Y" : "N";
                        }
                        else
                            tcMainString = lcAccountCode;
                    }

                    // A fresh main report client replaces the loWebSrv field. The Print path later
                    // uses this same field.
                    loWebSrv = ServiceFactory.CreateMainReportsClient();
                    loWebSrv.getFinancialsummaryCompleted += new EventHandler<FenraTo.MainReportProxy.getFinancialsummaryCompletedEventArgs>(loWebSrv_getFinancialsummaryCompleted);
                    loWebSrv.getFinancialsummaryAsync(startdate, endDate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, tcMainString, lcIudsstring, tnIgnorestartdate, lnEntireExchange,
                        lcExchangeFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, "", tnReportOutput, balfilter, OptionType, lcReportType1, lcReportType2, PreFinancialYear, 0, UserState);

                }
            }
            catch (Exception ex)
            {
                // On any failure the loading and busy states are cleared so the screen is usable
                // again, and the exception is written to the error log under this method's name.
                IsLoading = false;
                bsyIndctrs.IsBusy = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles a finished finance bill DOS file request. Controls are restored and the flipper
        /// timer is stopped before the result is examined, so the screen recovers even when the
        /// call failed.
        /// </summary>
        private void loWebSrv_getFinanceBillDosFileCompleted(object sender, FenraTo.MainReportProxy.getFinanceBillDosFileCompletedEventArgs e)
        {
            try
            {
                TextEnable(); CheckEditClick();
                IsLoading = false;
                DosOptionEnable(true);
                myFlipper.StopTimer();

                bsyIndctrs.IsBusy = false;
                // The output step runs only when DeCompressor.ErrorHandle returns true for
                // e.Error.
                if (DeCompressor.ErrorHandle(e.Error, "Error", cboOutPut, ""))
                {
                    // The output choice is mapped to a number: Print gives 1, File gives 2 and Dos
                    // Preview gives 4. Any other text leaves 0. PrintFactory.PrintData receives
                    // that code together with the zip name and stream.
                    int tnOutputreport = 0;

                    if (cboOutPut.Text == "Print")
                    {
                        tnOutputreport = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        tnOutputreport = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                    {
                        tnOutputreport = 4;
                    }

                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, tnOutputreport, cboOutPut, true);

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Focus is moved back to the output combo through the dispatcher, so the request
                // is queued onto the control's UI thread.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => { cboOutPut.Focus(); }));
                bsyIndctrs.IsBusy = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles a finished summary request by building captions from the current filters and
        /// opening the report that OptionType selects. MainReport1787, TrialBalan1914 and
        /// TrialBalan1916 each get a report; other types only get the controls re-enabled.
        /// </summary>
        private void loRptSrv_getFinforSummaryCompleted(object sender, FenraTo.ReportDataProxy.getFinforSummaryCompletedEventArgs e)
        {
            try
            {
                bsyIndctrs.IsBusy = false;
                IsLoading = false;
                myFlipper.StopTimer();
                DosOptionEnable(true);

                String fileName = string.Empty;

                // On success the result's .txt name is turned into an .xml name, for example
                // "tb01.txt" becomes "tb01.xml". On error the message is shown and the handler
                // carries on to the steps below.
                if (e.Error == null)
                    fileName = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                else MessageHelper.Show(e.Error.Message.ToString(), "Message", cboOutPut);

                // An empty exchange filter is shown as "All Exchange"; otherwise the filter text
                // is shown as is.
                string lcExchangeName = lcExchangeFilter == string.Empty ? "All Exchange" : lcExchangeFilter;

                string[] zoneArray;
                string lcZone1 = string.Empty;
                string[] regionArray;
                string lcRegion1 = string.Empty;
                string[] branchArray;
                string lcBranch1 = string.Empty;
                string[] productArray;
                string lcProduct1 = string.Empty;

                string lcZoneFilterValue = lcZoneFilter;
                // Long filters are shortened for the report header. Three or more comma-separated
                // entries show the first three followed by "...", so "N,S,E,W" becomes "N,S,E...",
                // and "N,S,E" also becomes "N,S,E...". One or two entries show the filter
                // unchanged.
                zoneArray = lcZoneFilterValue.Split(',');
                lcZone = new List<string>(zoneArray);
                if (lcZone.Count > 2)
                { lcZone1 = zoneArray[0] + "," + zoneArray[1] + "," + zoneArray[2] + "..."; }
                else { lcZone1 = lcZoneFilter; }

                string lcRegionFilterValue = lcRegionFilter;
                regionArray = lcRegionFilterValue.Split(',');
                lcRegion = new List<string>(regionArray);
                if (lcRegion.Count > 2)
                { lcRegion1 = regionArray[0] + "," + regionArray[1] + "," + regionArray[2] + "..."; }
                else { lcRegion1 = lcRegionFilter; }

                string lcBranchFiletrValue = lcBranchFilter;
                branchArray = lcBranchFiletrValue.Split(',');
                lcBranch = new List<string>(branchArray);
                if (lcBranch.Count > 2)
                { lcBranch1 = branchArray[0] + "," + branchArray[1] + "," + branchArray[2] + "..."; }
                else { lcBranch1 = lcBranchFilter; }

                // The product caption is built from the product names in _loProductName. Whether
                // it reads "All Product" is decided by lcProductFilter instead, which holds the
                // codes.
                string lcProductFilterValue = _loProductName;
                productArray = lcProductFilterValue.Split(',');
                lcProduct = new List<string>(productArray);
                if (lcProduct.Count > 2)
                { lcProduct1 = productArray[0] + "," + productArray[1] + "," + productArray[2] + "..."; }
                else { lcProduct1 = _loProductName; }
                // An empty filter yields an "All ..." caption; otherwise the shortened list is
                // used.
                string lczone = lcZoneFilter == string.Empty ? "All Zone" : lcZone1;
                string lcregion = lcRegionFilter == string.Empty ? "All Region" : lcRegion1;
                string lcbranch = lcBranchFilter == string.Empty ? "All Branch" : lcBranch1;
                string lcproduct = lcProductFilter == string.Empty ? "All Product" : lcProduct1;
                string lcFirm = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter;

                // The print-file panel is hidden and the input controls are re-enabled before a
                // report opens.
                TrialBalancePrintFile.Hide(); TextEnable(); CheckEditClick();
                if (OptionType == "MainReport1787")
                {

                    // For the finance bill, the zipped result is unpacked as XML on the client.
                    // The FinanceBill report is filled with header parameters, and its file name
                    // parameter is the zip name without ".zip".
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    FinanceBill xtraReport = new FinanceBill();
                    xtraReport.Parameters["hdMainHeading"].Value = lcMainHeading;
                    xtraReport.Parameters["hdReportNo"].Value = lcReportNo;
                    xtraReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    xtraReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    xtraReport.Parameters["hdExchange"].Value = lcExchangeName;
                    xtraReport.Parameters["hdZone"].Value = lczone;
                    xtraReport.Parameters["hdRegion"].Value = lcregion;
                    xtraReport.Parameters["hdBranch"].Value = lcbranch; //THIS WILL PASS DIRECT FILTER TO REPORT.
                    xtraReport.Parameters["hdProduct"].Value = lcproduct;
                    xtraReport.Parameters["hdFirmCode"].Value = lcFirm;
                    xtraReport.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                    xtraReport.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                    xtraReport.Parameters["CompanyAdd1"].Value = CurrentCompany.address1;
                    xtraReport.Parameters["CompanyAdd2"].Value = CurrentCompany.address2;
                    xtraReport.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");

                    new ReportModel(xtraReport, this, null, true);
                }
                else
                {
                    if (OptionType == "TrialBalan1914")
                    {
                        // TrialBalan1914 is rendered on the server. The preview model names the
                        // server report and its service factory, and passes the .xml file name
                        // computed above rather than unpacking anything locally.
                        model = new ReportPreviewModel();
                        model.ReportName = "LDMain.Web.TrialBalance";
                        model.ServiceClientFactory = ReportServiceFactory.Instance;
                        model.Parameters["hdMainHeading"].Value = lcMainHeading;
                        model.Parameters["hdReportNo"].Value = lcReportNo;
                        model.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        model.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        model.Parameters["hdExchange"].Value = lcExchangeName;
                        model.Parameters["hdZone"].Value = lczone;
                        model.Parameters["hdRegion"].Value = lcregion;
                        model.Parameters["hdBranch"].Value = lcbranch; //THIS WILL PASS DIRECT FILTER TO REPORT.
                        model.Parameters["hdProduct"].Value = lcproduct;
                        model.Parameters["hdFirmCode"].Value = lcFirm;
                        model.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                        model.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                        model.Parameters["lcFileName"].Value = string.Format("{0}", fileName);
                        model.Parameters["CompanyAdd1"].Value = CurrentCompany.address1;
                        model.Parameters["CompanyAdd2"].Value = CurrentCompany.address2;
                        ReportProgressBar.ShowReport(model, this, null, true);
                    }
                    if (OptionType == "TrialBalan1916")
                    {
                        // The month breakup report unpacks the XML locally like the finance bill
                        // does. It sets the company address parameters twice with the same values.
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        MonthBreakupBalance xtraReport = new MonthBreakupBalance();
                        xtraReport.Parameters["hdCompAddress1"].Value = CurrentCompany.address1;
                        xtraReport.Parameters["hdCompAddress2"].Value = CurrentCompany.address2;
                        xtraReport.Parameters["hdMainHeading"].Value = lcMainHeading;
                        xtraReport.Parameters["hdReportNo"].Value = lcReportNo;
                        xtraReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        xtraReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        xtraReport.Parameters["hdExchange"].Value = lcExchangeName;
                        xtraReport.Parameters["hdZone"].Value = lczone;
                        xtraReport.Parameters["hdRegion"].Value = lcregion;
                        xtraReport.Parameters["hdBranch"].Value = lcbranch; //THIS WILL PASS DIRECT FILTER TO REPORT.
                        xtraReport.Parameters["hdProduct"].Value = lcproduct;
                        xtraReport.Parameters["hdFirmCode"].Value = lcFirm;
                        xtraReport.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                        xtraReport.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                        xtraReport.Parameters["hdCompAddress1"].Value = CurrentCompany.address1;
                        xtraReport.Parameters["hdCompAddress2"].Value = CurrentCompany.address2;
                        xtraReport.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");

                        new ReportModel(xtraReport, this, null, true);
                    }

                    // Controls are re-enabled again after the report is handed off; this only
                    // happens for option types other than MainReport1787.
                    TextEnable(); CheckEditClick();
                }
            }
            catch (Exception ex)
            {
                // Only the busy indicator and the error log are handled here, because IsLoading
                // was already cleared at the start of the handler.
                bsyIndctrs.IsBusy = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }

}
