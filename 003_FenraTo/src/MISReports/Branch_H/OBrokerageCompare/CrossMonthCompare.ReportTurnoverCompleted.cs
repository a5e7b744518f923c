/*
 * Handles the reply to the asynchronous turnover request and turns it into a printable report. It
 * first resets the busy indicator, timer and buttons, then stops if the service reported an error.
 * Otherwise it picks a report class by lcReportNo, or by OptionType for the bifurcation options,
 * and fills that class's parameters from the date pickers, heading fields, company details and the
 * filter message fields before handing it to ReportModel. Any other report number falls to a final
 * branch that rebuilds the filter summary fields from the filter strings and combo texts, then
 * opens a server-side report by name through ReportPreviewModel and ReportProgressBar. The earlier
 * branches read the message fields as they already stand, because only the final branch assigns
 * them in this handler.
 */
#region USING DIRECTIVES
using System;
using System.Collections.Generic;
using System.Windows;
using AppControls;
using DevExpress.DocumentView;
using DevExpress.DocumentServices.ServiceModel.Client;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using DevExpress.Xpf.Printing;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.TreeList;
using SolvoRa.Report.Report.CrossMonthComparision;
#endregion

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {
        #region EVENTS

        /// <summary>
        /// Completion callback for the turnover service call; e.Error carries any failure and
        /// e.Result carries the zipped result whose ZipName feeds every report's file parameter.
        /// </summary>
        private void loRptSrv_GetTurnoverCompleted(object sender, GetTurnoverCompletedEventArgs e)
        {
            // The whole body is guarded so that an exception in any branch is only logged and
            // never escapes the service callback.
            try
            {
                // The UI reset runs before the error check, so the form is usable again whether
                // the call succeeded or failed.
                myFlipper.StopTimer();                                       // Stop the Timer While Printed
                bsyIndctr.IsBusy = false;
                // Text inputs are re-enabled and the check-box dependent state is reapplied,
                // undoing the lock placed on the form while the request ran.
                TextEnableDisable(true);
                CheckEditClick();
                // Both Preview and View are turned back on so the user can request the report
                // again after this reply.
                BtnBasic.EnableButton(ButtonType.PreView, true);
                BtnBasic.EnableButton(ButtonType.View, true);
                // The print-file window is closed here, and again in several branches below, so it
                // never stays visible behind the report.
                CrossMonthPrintFile.Hide();

                // ErrorHandle returns false when e.Error holds a failure; the handler then returns
                // with the UI already reset and builds no report.
                if (!DeCompressor.ErrorHandle(e.Error, "Message Box", null, "")) return;

                // All eighteen report numbers listed here share the Clbrcomp layout and differ
                // only in their main heading. A number added here also needs its heading case
                // below, or it falls through to the client heading.
                if (lcReportNo == "237" || lcReportNo == "238" || lcReportNo == "241" || lcReportNo == "243" || lcReportNo == "245" || lcReportNo == "244"
                    || lcReportNo == "247" || lcReportNo == "249" || lcReportNo == "251" || lcReportNo == "254" || lcReportNo == "256" || lcReportNo == "260"
                    || lcReportNo == "261" || lcReportNo == "262" || lcReportNo == "263" || lcReportNo == "303" || lcReportNo == "1065" || lcReportNo == "1066")
                {
                    // Unpacks the returned archive with the .xml extension argument before the
                    // report object reads it. The report then receives the archive name without
                    // ".zip" in lcFileName.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    // A fresh report instance is built on every reply, so no parameter value
                    // carries over from an earlier run.
                    Clbrcomp report = new Clbrcomp();
                    // The heading is chosen by exact string match on lcReportNo. Numbers in the
                    // list above with no case here, such as "237", get the final "CLIENT TURNOVER
                    // + BROKERAGE DETAILS" heading.
                    if (lcReportNo == "238")
                        report.Parameters["hdMainHeading"].Value = "CLIENT SEGMENTWISE TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "244")
                        report.Parameters["hdMainHeading"].Value = "INTRODUCER CROSS MONTH COMPARISON DETAILS";
                    else if (lcReportNo == "245")
                        report.Parameters["hdMainHeading"].Value = "BRANCH SEGMENTWISE TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "249")
                        report.Parameters["hdMainHeading"].Value = "REGIONAL TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "251")
                        report.Parameters["hdMainHeading"].Value = "ZONAL TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "256")
                        report.Parameters["hdMainHeading"].Value = "BRANCH TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "247")
                        report.Parameters["hdMainHeading"].Value = "FAMILY TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "254")
                        report.Parameters["hdMainHeading"].Value = "DEALER TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "1065")
                        report.Parameters["hdMainHeading"].Value = "DEALER PERFORMANCE (MAPPED BASIS)";
                    else if (lcReportNo == "1066")
                        report.Parameters["hdMainHeading"].Value = "DEALER PERFORMANCE (MAPPED BASIS) - ZOOM";
                    else if (lcReportNo == "260")
                        report.Parameters["hdMainHeading"].Value = "TEAM LEADER TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "261")
                        report.Parameters["hdMainHeading"].Value = "INTRODUCER TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "241")
                        report.Parameters["hdMainHeading"].Value = "CLIENT/SCRIP TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "243")
                        report.Parameters["hdMainHeading"].Value = "COMPANY TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "262")
                        report.Parameters["hdMainHeading"].Value = "ZONAL SEGMENTWISE TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "263")
                        report.Parameters["hdMainHeading"].Value = "REGION SEGMENTWISE TURNOVER + BROKERAGE DETAILS";
                    else if (lcReportNo == "303")
                        report.Parameters["hdMainHeading"].Value = "FAMILY SEGMENTWISE TURNOVER + BROKERAGE DETAILS";
                    else
                        report.Parameters["hdMainHeading"].Value = "CLIENT TURNOVER + BROKERAGE DETAILS";

                    // Both company address lines are joined with a single space into one header
                    // parameter.
                    report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    // The file parameter is a comma-joined list: archive name without ".zip",
                    // report number, company run date, run time and output choice. For a ZipName
                    // of "T1.zip" and report "237" it starts "T1,237," followed by the other three
                    // values.
                    report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "") + "," + lcReportNo + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME + "," + tnReportOutput;

                    // DisplayText is passed, so the header shows the dates exactly as the pickers
                    // format them, not as parsed values.
                    report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                    report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;
                    // Code and name column headings come from fields set before the request; this
                    // handler only forwards them.
                    report.Parameters["hdCode"].Value = lcCodeHeading;
                    report.Parameters["hdName"].Value = lcNameHeading;
                    report.Parameters["hdReportNo"].Value = lcReportNo;
                    report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                    // The filter summary fields are read as they currently stand. This branch does
                    // not recompute them, unlike the final branch below.
                    report.Parameters["hdExchange"].Value = lcExchMessage;
                    report.Parameters["hdBookType"].Value = lcBookTypeMessage;
                    report.Parameters["hdZone"].Value = lcZoneMessage;
                    report.Parameters["hdRegion"].Value = lcRegionMessage;
                    report.Parameters["hdBranch"].Value = lcBranchMessage;
                    report.Parameters["hdProduct"].Value = lcProductMessage;
                    // The settlement range is blank when the exchange message is "All Exchange";
                    // see where the final branch sets these two fields.
                    report.Parameters["hdSettlement"].Value = lcSettlementfrom;
                    report.Parameters["hdSettlementTo"].Value = lcSettlementto;

                    // Closed once more just before display, in case the window was reopened after
                    // the reset at the top.
                    CrossMonthPrintFile.Hide();
                    // Constructing ReportModel with the report and this control is the hand-off
                    // that shows the report; the instance is not kept.
                    new ReportModel(report, this);
                }
                else if (lcReportNo == "253")
                {
                    // Report "253" uses the terminal layout and the same unzip step as the shared
                    // branch.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);

                    // Unlike the shared branch, no main heading is set here, so the TerminalTurn
                    // report keeps its own default.
                    TerminalTurn report = new TerminalTurn();
                    // Here the file parameter is only the archive name without ".zip", with no
                    // report number or run date appended.
                    report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                    report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;
                    report.Parameters["hdCode"].Value = lcCodeHeading;
                    report.Parameters["hdName"].Value = lcNameHeading;
                    report.Parameters["hdReportNo"].Value = lcReportNo;
                    report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                    report.Parameters["hdExchange"].Value = lcExchMessage;
                    report.Parameters["hdBookType"].Value = lcBookTypeMessage;
                    report.Parameters["hdZone"].Value = lcZoneMessage;
                    report.Parameters["hdRegion"].Value = lcRegionMessage;
                    report.Parameters["hdBranch"].Value = lcBranchMessage;
                    report.Parameters["hdProduct"].Value = lcProductMessage;

                    // The date and settlement parameters are assigned here in the same way as in
                    // the other branches; the last assignment to each name is the one that counts.
                    report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                    report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;

                    report.Parameters["hdSettlement"].Value = lcSettlementfrom;
                    report.Parameters["hdSettlementTo"].Value = lcSettlementto;

                    // ReportModel displays the terminal report; no print-file window is closed in
                    // this branch after the top reset.
                    new ReportModel(report, this);
                }
                else if (lcReportNo == "264")
                {
                    // Report "264" uses the DateWiseFirm layout, referenced by its full namespace
                    // since its class sits outside the imported CrossMonthComparision namespace.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    SolvoRa.Report.Report.DateWiseFirm report = new SolvoRa.Report.Report.DateWiseFirm();
                    // Same comma-joined file format as the shared branch but without the trailing
                    // output choice, so this value has four parts instead of five.
                    report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "") + "," + lcReportNo + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME;
                    report.Parameters["hdMainHeading"].Value = "FIRM TURNOVER + BROKERAGE DETAILS";
                    report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                    report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;
                    report.Parameters["hdCode"].Value = lcCodeHeading;
                    report.Parameters["hdName"].Value = lcNameHeading;
                    report.Parameters["hdReportNo"].Value = lcReportNo;
                    report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                    report.Parameters["hdExchange"].Value = lcExchMessage;
                    report.Parameters["hdBookType"].Value = lcBookTypeMessage;
                    report.Parameters["hdZone"].Value = lcZoneMessage;
                    report.Parameters["hdRegion"].Value = lcRegionMessage;
                    report.Parameters["hdBranch"].Value = lcBranchMessage;
                    report.Parameters["hdProduct"].Value = lcProductMessage;

                    report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                    report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;

                    report.Parameters["hdSettlement"].Value = lcSettlementfrom;
                    report.Parameters["hdSettlementTo"].Value = lcSettlementto;

                    new ReportModel(report, this);
                }
                else if (lcReportNo == "306")
                {
                    // Report "306" unpacks once and then chooses between two layouts by the sort
                    // choice held in tnReportOutput.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    // The four client-name and code sort options, ascending and descending, use
                    // the client-wise layout; any other value uses the plain date-wise layout.
                    if (tnReportOutput == "ClientName" || tnReportOutput == "ClientNamedesc" || tnReportOutput == "Codewise" || tnReportOutput == "Codewisedesc")
                    {
                        // The client-wise layout is the only one in this branch that receives the
                        // sort choice as a parameter.
                        DatewiseClientwise report = new DatewiseClientwise();
                        report.Parameters["hdMainHeading"].Value = "DATE WISE CLIENTWISE TURNOVER + BROKERAGE DETAILS";
                        // This family of reports separates the file parameter with "|" rather than
                        // ",": archive name without ".zip", run date and run time.
                        report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "") + "|" + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME;
                        report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        // The raw tnReportOutput text is forwarded unchanged, for example
                        // "Codewisedesc", so the report can order rows itself.
                        report.Parameters["tcSortingOrder"].Value = tnReportOutput;

                        report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                        report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;
                        report.Parameters["hdCode"].Value = lcCodeHeading;
                        report.Parameters["hdName"].Value = lcNameHeading;
                        report.Parameters["hdReportNo"].Value = lcReportNo;
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                        report.Parameters["hdExchange"].Value = lcExchMessage;
                        report.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        report.Parameters["hdZone"].Value = lcZoneMessage;
                        report.Parameters["hdRegion"].Value = lcRegionMessage;
                        report.Parameters["hdBranch"].Value = lcBranchMessage;
                        report.Parameters["hdProduct"].Value = lcProductMessage;

                        report.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        report.Parameters["hdSettlementTo"].Value = lcSettlementto;

                        new ReportModel(report, this);

                    }
                    else
                    {
                        // The fallback date-wise layout gets the same heading and pipe-separated
                        // file value but no sort order and no product parameter.
                        Datewise report = new Datewise();
                        report.Parameters["hdMainHeading"].Value = "DATE WISE CLIENTWISE TURNOVER + BROKERAGE DETAILS";
                        report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "") + "|" + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME;
                        report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                        report.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                        report.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;
                        report.Parameters["hdCode"].Value = lcCodeHeading;
                        report.Parameters["hdName"].Value = lcNameHeading;
                        report.Parameters["hdReportNo"].Value = lcReportNo;
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                        report.Parameters["hdExchange"].Value = lcExchMessage;
                        report.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        report.Parameters["hdZone"].Value = lcZoneMessage;
                        report.Parameters["hdRegion"].Value = lcRegionMessage;
                        report.Parameters["hdBranch"].Value = lcBranchMessage;

                        report.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        report.Parameters["hdSettlementTo"].Value = lcSettlementto;

                        // Each 306 layout is shown through its own ReportModel call, so only one
                        // report opens per reply.
                        new ReportModel(report, this);
                    }
                }
                else if (OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "FamilyWise377" || OptionType == "SubGroupWi930" || OptionType == "ClientTurn1654")
                {
                    // The bifurcation reports share one class and, like the other branches, unpack
                    // the archive first.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    ClientBifurcation report1 = new ClientBifurcation();

                    // The file parameter is the archive name without ".zip" only, with no run date
                    // or report number.
                    report1.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    // The heading depends on OptionType, not on the report number. An option
                    // outside these five would leave the heading at the report's default, but the
                    // branch condition admits only these five.
                    if (OptionType == "ClientTurn580")
                        report1.Parameters["hdMainHeading"].Value = "CLIENT TURNOVER BIFURCATION DETAILS";
                    else if (OptionType == "ClientTurn1654")
                        report1.Parameters["hdMainHeading"].Value = "CLEARING MEMBER DETAILS";
                    else if (OptionType == "FamilyWise377")
                        report1.Parameters["hdMainHeading"].Value = "FAMILY TURNOVER BIFURCATION DETAILS";
                    else if (OptionType == "ClientTurn582")
                        report1.Parameters["hdMainHeading"].Value = "SCRIP TURNOVER BIFURCATION DETAILS";
                    else if (OptionType == "SubGroupWi930")
                        report1.Parameters["hdMainHeading"].Value = "SUB-GROUP TURNOVER BIFURCATION DETAILS";
                    // Company address is joined the same way as in the other layouts.
                    report1.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                    // This layout names its date parameters hdStartDate and hdEndDate instead of
                    // hdFromDate and hdToDate; assigning the other names would target parameters
                    // this code never uses for this class.
                    report1.Parameters["hdStartDate"].Value = this.ddpFromDate.DisplayText;
                    report1.Parameters["hdEndDate"].Value = this.ddpToDate.DisplayText;
                    report1.Parameters["hdCode"].Value = lcCodeHeading;
                    report1.Parameters["hdName"].Value = lcNameHeading;
                    report1.Parameters["hdReportNo"].Value = lcReportNo;
                    report1.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    report1.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                    // No book-type parameter is set for the bifurcation layout, unlike the
                    // turnover layouts.
                    report1.Parameters["hdExchange"].Value = lcExchMessage;
                    report1.Parameters["hdZone"].Value = lcZoneMessage;
                    report1.Parameters["hdRegion"].Value = lcRegionMessage;
                    report1.Parameters["hdBranch"].Value = lcBranchMessage;
                    report1.Parameters["hdProduct"].Value = lcProductMessage;

                    report1.Parameters["hdSettlement"].Value = lcSettlementfrom;
                    report1.Parameters["hdSettlementTo"].Value = lcSettlementto;

                    // Shows the bifurcation report; nothing here closes the print-file window
                    // again.
                    new ReportModel(report1, this);
                }

                else
                {
                    // Reached for any other report number or option. The error check is repeated
                    // here, and only a true result builds a server-side report.
                    if (DeCompressor.ErrorHandle(e.Error, "Message Box", null, "") == true)
                    {
                        // Summary texts fall back to "All …" when a control is disabled or its
                        // filter string is empty. These lc…Msg fields are separate from the
                        // lc…Message fields the reports actually receive.
                        lcExchMsg = (cbcExchange.IsEnabled == false) ? "All Exchange" : cbcExchange.Text;
                        lcZoneMsg = (lcZoneFilter == String.Empty) ? "All Zone" : lcZoneFilter;
                        lcRegionMsg = (lcRegionFilter == String.Empty) ? "All Region" : lcRegionFilter;
                        lcBranchMsg = (lcBranchFilter == String.Empty) ? "All Branch" : lcBranchFilter;
                        lcProductMsg = (lcProductFilter == String.Empty) ? "All Product" : lcProductFilter;
                        lcBooktypeMsg = (cbcBookType.IsEnabled == false) ? "All Book Type" : cbcBookType.Text;

                        // An empty filter still splits into one empty item, so Count is 1 and the
                        // selection text stays empty.
                        string[] tempzone = lcZoneFilter.Split(',');
                        lcZone = new List<string>(tempzone);
                        lcSelZone = string.Empty;
                        // More than two zones shortens the text to the first three plus "...":
                        // "N,S,E,W" becomes "N,S,E...", and a three-item "A,B,C" becomes
                        // "A,B,C...".
                        if (lcZone.Count > 2)
                        {
                            lcSelZone = tempzone[0] + "," + tempzone[1] + "," + tempzone[2] + "...";
                        }
                        else
                        {
                            lcSelZone = lcZoneFilter;
                        }

                        // Region text is shortened by the same three-item rule as zones.
                        string[] tempReg = lcRegionFilter.Split(',');
                        lcRegion = new List<string>(tempReg);
                        lcSelRegion = string.Empty;
                        if (lcRegion.Count > 2)
                        {
                            lcSelRegion = tempReg[0] + "," + tempReg[1] + "," + tempReg[2] + "...";
                        }
                        else
                        {
                            lcSelRegion = lcRegionFilter;
                        }

                        // Branch text is shortened by the same three-item rule.
                        string[] tempBranch = lcBranchFilter.Split(',');
                        lcBranch = new List<string>(tempBranch);
                        lcSelBranch = string.Empty;
                        if (lcBranch.Count > 2)
                        {
                            lcSelBranch = tempBranch[0] + "," + tempBranch[1] + "," + tempBranch[2] + "...";
                        }
                        else
                        {
                            lcSelBranch = lcBranchFilter;
                        }

                        // Book types are split on ";" rather than ",", and the shortened form is
                        // joined with ",". For example "CASH;FO;CDS" becomes "CASH,FO...".
                        string[] booktypetemp = cbcBookType.Text.Split(';');
                        lcBookType = new List<string>(booktypetemp);
                        lcBookTypSel = string.Empty;
                        // Book type, product and exchange keep only the first two items once there
                        // are two or more, unlike the three kept for zone, region and branch.
                        if (lcBookType.Count > 1)
                        {
                            lcBookTypSel = booktypetemp[0] + "," + booktypetemp[1] + "...";
                        }
                        else
                        {
                            lcBookTypSel = cbcBookType.Text;
                        }

                        // Product category text from the combo is split on "," and shortened to
                        // two items the same way.
                        string[] prodcattemp = cbcProdCat.Text.Split(',');
                        lcProdCat = new List<string>(prodcattemp);
                        lcProdCatSel = string.Empty;
                        if (lcProdCat.Count > 1)
                        {
                            lcProdCatSel = prodcattemp[0] + "," + prodcattemp[1] + "...";
                        }
                        else
                        {
                            lcProdCatSel = cbcProdCat.Text;
                        }

                        // Exchange text is split on "," and shortened to two items; a single
                        // exchange is shown as typed.
                        string[] exchcattemp = cbcExchange.Text.Split(',');
                        lcExchCat = new List<string>(exchcattemp);
                        lcExchCatSel = string.Empty;
                        if (lcExchCat.Count > 1)
                        {
                            lcExchCatSel = exchcattemp[0] + "," + exchcattemp[1] + "...";
                        }
                        else
                        {
                            lcExchCatSel = cbcExchange.Text;
                        }

                        // IsChecked is a nullable bool, so only an explicit true counts as "entire
                        // exchange"; false or null uses the shortened exchange list.
                        lcExchMessage = (chkEntireExch.IsChecked == true && (chkEntireExch.IsChecked != null)) ? "All Exchange" : lcExchCatSel;
                        // Zone, region and branch fall back to "All …" when their control is
                        // disabled, not when the filter string is empty, so an enabled control
                        // with no selection yields an empty string.
                        lcZoneMessage = (cbcZone.IsEnabled == false) ? "All Zone" : lcSelZone;
                        lcRegionMessage = (leRegion.IsEnabled == false) ? "All Region" : lcSelRegion;
                        lcBranchMessage = (leBranch.IsEnabled == false) ? "All Branch" : lcSelBranch;
                        // Book type follows its check box in the same nullable way as the exchange
                        // message above.
                        lcBookTypeMessage = (chkBookType.IsChecked == true && (chkBookType.IsChecked != null)) ? "All Book Type" : lcBookTypSel;
                        // With all exchanges selected both settlement bounds become empty strings.
                        // Otherwise the numeric start and end settlements are converted to text.
                        lcSettlementfrom = (lcExchMessage == "All Exchange") ? "" : tnStartsettlement.ToString();
                        lcSettlementto = (lcExchMessage == "All Exchange") ? "" : tnEndSettlement.ToString();

                        // Here the file name is taken from ZipName by swapping ".txt" for ".xml";
                        // nothing strips ".zip" as the earlier branches do.
                        lcFile = System.Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                        // The firm message is computed but not passed to any parameter in this
                        // handler.
                        lcFirmMessage = (lcFirmFilter == String.Empty) ? "All Firm" : lcFirmFilter;
                        // An empty product filter gives "All Product"; otherwise the shortened
                        // product category text is used, not the raw filter string.
                        lcProductMessage = (lcProductFilter == String.Empty) ? "All Product" : lcProdCatSel;

                        // The preview model names a server-side report instead of holding a local
                        // report instance. ReportName and ServiceClientFactory must be set before
                        // ReportProgressBar shows it.
                        ReportPreviewModel lcrepModel = new ReportPreviewModel();
                        // The server report is chosen by OptionType first, then by report number
                        // "306", then "307", then "264".
                        if (OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "FamilyWise377" || OptionType == "SubGroupWi930" || OptionType == "ClientTurn1654")
                        {
                            // Bifurcation options name the ClientBifurcation server report. Here
                            // "ClientTurn1654" gets the client heading, unlike the clearing member
                            // heading used in the local branch above.
                            lcrepModel.ReportName = "LDMain.Web.ClientBifurcation";
                            lcrepModel.ServiceClientFactory = ReportServiceFactory.Instance;
                            if (OptionType == "ClientTurn580")
                            {
                                lcrepModel.Parameters["hdMainHeading"].Value = "CLIENT TURNOVER BIFURCATION DETAILS";
                            }
                            else if (OptionType == "ClientTurn1654")
                            {
                                lcrepModel.Parameters["hdMainHeading"].Value = "CLIENT TURNOVER BIFURCATION DETAILS";
                            }
                            else if (OptionType == "FamilyWise377")
                            {
                                lcrepModel.Parameters["hdMainHeading"].Value = "FAMILY TURNOVER BIFURCATION DETAILS";
                            }
                            else if (OptionType == "ClientTurn582")
                            {
                                lcrepModel.Parameters["hdMainHeading"].Value = "SCRIP TURNOVER BIFURCATION DETAILS";
                            }
                            else if (OptionType == "SubGroupWi930")
                            {
                                lcrepModel.Parameters["hdMainHeading"].Value = "SUB-GROUP TURNOVER BIFURCATION DETAILS";
                            }
                            // The file parameter is the converted file name alone.
                            lcrepModel.Parameters["lcFileName"].Value = string.Format("{0}", lcFile);
                            lcrepModel.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        }

                        else if (OptionType == "MISReports1002")
                        {
                            // Option "MISReports1002" maps to the terminal server report with an
                            // explicit heading, which the local terminal branch does not set.
                            lcrepModel.ReportName = "LDMain.Web.TerminalTurn";
                            lcrepModel.ServiceClientFactory = ReportServiceFactory.Instance;
                            lcrepModel.Parameters["hdMainHeading"].Value = "TERMINAL WISE TURNOVER + BROKERAGE DETAILS";
                            lcrepModel.Parameters["lcFileName"].Value = string.Format("{0}", lcFile);
                            lcrepModel.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                        }
                        else if (lcReportNo == "306")
                        {
                            // The same four sort values as the local 306 branch select the
                            // client-wise server layout; any other value selects the date-wise
                            // one.
                            if (tnReportOutput == "ClientName" || tnReportOutput == "ClientNamedesc" || tnReportOutput == "Codewise" || tnReportOutput == "Codewisedesc")
                                lcrepModel.ReportName = "SolvoRa.Report.Report.CrossMonthComparision.DatewiseClientwise";
                            else
                                lcrepModel.ReportName = "SolvoRa.Report.Report.CrossMonthComparision.Datewise";
                            lcrepModel.ServiceClientFactory = ReportServiceFactory.Instance;
                            lcrepModel.Parameters["hdMainHeading"].Value = "DATE WISE CLIENTWISE TURNOVER + BROKERAGE DETAILS";
                            // Pipe-separated like the local 306 layouts, but built from the
                            // ".txt"-to-".xml" name rather than the name stripped of ".zip".
                            lcrepModel.Parameters["lcFileName"].Value = string.Format("{0}", lcFile) + "|" + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME;
                            lcrepModel.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                            lcrepModel.Parameters["tcSortingOrder"].Value = tnReportOutput;
                        }
                        else if (lcReportNo == "307")
                        {
                            // Report "307" uses the segment-wise server layout and receives the
                            // sort choice in the same way as 306.
                            lcrepModel.ReportName = "SolvoRa.Report.Report.CrossMonthComparision.SegmentWise";
                            lcrepModel.ServiceClientFactory = ReportServiceFactory.Instance;
                            lcrepModel.Parameters["hdMainHeading"].Value = "DATE WISE SEGMENT WISE TURNOVER + BROKERAGE DETAILS";
                            lcrepModel.Parameters["lcFileName"].Value = string.Format("{0}", lcFile) + "|" + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME;
                            lcrepModel.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                            lcrepModel.Parameters["tcSortingOrder"].Value = tnReportOutput;
                        }
                        else
                        {
                            // Only "264" sets a report name in this last fallback. Any other
                            // number reaches the shared parameter block below with no ReportName
                            // assigned.
                            if (lcReportNo == "264")
                            {
                                lcrepModel.ReportName = "SolvoRa.Report.Report.DateWiseFirm";
                                lcrepModel.ServiceClientFactory = ReportServiceFactory.Instance;
                                lcrepModel.Parameters["lcFileName"].Value = string.Format("{0}", lcFile) + "," + lcReportNo + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME;
                                lcrepModel.Parameters["hdMainHeading"].Value = "FIRM TURNOVER + BROKERAGE DETAILS";
                            }
                        }

                        // These parameters are written for every server-side layout, after the
                        // branch-specific ones, so they follow whichever layout was named above.
                        lcrepModel.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                        lcrepModel.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;
                        lcrepModel.Parameters["hdCode"].Value = lcCodeHeading;
                        lcrepModel.Parameters["hdName"].Value = lcNameHeading;
                        lcrepModel.Parameters["hdReportNo"].Value = lcReportNo;
                        lcrepModel.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        lcrepModel.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        lcrepModel.Parameters["hdExchange"].Value = lcExchMessage;
                        lcrepModel.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        lcrepModel.Parameters["hdZone"].Value = lcZoneMessage;
                        lcrepModel.Parameters["hdRegion"].Value = lcRegionMessage;
                        lcrepModel.Parameters["hdBranch"].Value = lcBranchMessage;
                        lcrepModel.Parameters["hdProduct"].Value = lcProductMessage;

                        // As in the local branches, the date and settlement parameters are
                        // assigned with the same values used above.
                        lcrepModel.Parameters["hdFromDate"].Value = this.ddpFromDate.DisplayText;
                        lcrepModel.Parameters["hdToDate"].Value = this.ddpToDate.DisplayText;

                        lcrepModel.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        lcrepModel.Parameters["hdSettlementTo"].Value = lcSettlementto;

                        // ReportProgressBar takes the configured model and this control as owner
                        // and shows the server-side report.
                        ReportProgressBar.ShowReport(lcrepModel, this);
                        // Closing the print-file window after the request is issued keeps it
                        // hidden while the server report loads.
                        CrossMonthPrintFile.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                // The error is logged with message, stack trace and the current method's name.
                // Because it is not rethrown, the user sees no report and no further message
                // beyond what was already shown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
