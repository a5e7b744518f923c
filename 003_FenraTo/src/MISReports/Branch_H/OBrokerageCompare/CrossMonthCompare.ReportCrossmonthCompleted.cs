/*
 * Handles the reply to the asynchronous getCrossmonth service call for the CrossMonthCompare
 * control. It first takes the form out of its busy state. It then turns the current filter
 * selections into short summary strings and passes them to a report, along with company details
 * and the result file name. Report numbers in one fixed list are rendered on the client from the
 * unzipped result, through a local report class and ReportModel; every other number is previewed
 * through ReportPreviewModel, using a server report name and ReportServiceFactory. OptionType
 * picks the report, lcReportNo picks its heading, and the summary and message fields written here
 * are class members, so they keep the values of the last completed call.
 */
#region Using Directives

using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Editors;


using AppControls;
using DevExpress.Xpf;
using FenraTo;
using FenraTo.ReportDataProxy;
using System.Windows.Controls.Primitives;
using DevExpress.DocumentServices.ServiceModel.Client;
using FenraTo.Web.Reports;

#endregion

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl
    {
        #region Events
        /// <summary>
        /// Runs when the service reply arrives: e.Result carries the zipped result and its ZipName,
        /// and e.Error any failure. Every path first restores the UI. Any exception thrown while
        /// the report is being built is caught below and shown to the user, so it does not reach
        /// the caller.
        /// </summary>
        void loRptCmnthSrv_getCrossmonthCompleted(object sender, getCrossmonthCompletedEventArgs e)
        {
            try
            {
                // The busy state is cleared before the error check so that a failed call still
                // leaves the form usable: the timer, the loading flag and the busy indicator are
                // all reset here.
                myFlipper.StopTimer();
                IsLoading = false;
                bsyIndctr.IsBusy = false;
                // CheckEditClick runs after the blanket TextEnableDisable(true), so whatever
                // enable state it applies is not overwritten by that call.
                TextEnableDisable(true);
                CheckEditClick();
                // Send and Refresh are re-enabled whether or not this call succeeded, so the user
                // can request the report again after an error.
                BtnBasic.EnableButton(ButtonType.Send, true);
                BtnBasic.EnableButton(ButtonType.Refresh, true);
                CrossMonthPrintFile.Hide();

                // When ErrorHandle returns false for e.Error the handler stops here; the UI has
                // already been restored, and no report is built.
                if (!DeCompressor.ErrorHandle(e.Error, "Message Box", null, "")) return;

                // Report numbers in this list take the client-side path, which unzips the result
                // and builds the report object locally. Any other number, such as 244, 310 or 318,
                // falls through to the server preview branch. The test compares strings, so a
                // number with padding or a leading zero also goes to the server branch.
                if (lcReportNo == "239" || lcReportNo == "242" || lcReportNo == "246" || lcReportNo == "248"
                   || lcReportNo == "250" || lcReportNo == "252" || lcReportNo == "255"
                    || lcReportNo == "256" || lcReportNo == "257" || lcReportNo == "299"
                    || lcReportNo == "300" || lcReportNo == "301")
                {
                    #region BR-HO Brokerage Compare
                    // Zone summary: when the comma-separated filter has more than two entries, the
                    // first three are shown followed by "...". For example, "A,B,C,D" gives
                    // "A,B,C...", "A,B,C" also gives "A,B,C...", and "A,B" is kept as is. An empty
                    // filter splits into one empty entry and stays empty.
                    lcZone = lcZoneFilter.Split(',').ToList();
                    lcSelZone = string.Empty;
                    if (lcZone.Count > 2)
                    {
                        string[] zone;
                        zone = lcZoneFilter.Split(',');
                        lcSelZone = zone[0] + ',' + zone[1] + ',' + zone[2] + "...";
                    }
                    else
                    {
                        lcSelZone = lcZoneFilter;
                    }

                    // Region uses the same three-entry rule as zone, so the location summaries
                    // stay in the same shape.
                    lcRegion = lcRegionFilter.Split(',').ToList();
                    lcSelRegion = string.Empty;
                    if (lcRegion.Count > 2)
                    {
                        string[] region;
                        region = lcRegionFilter.Split(',');
                        lcSelRegion = region[0] + ',' + region[1] + ',' + region[2] + "...";
                    }
                    else
                    {
                        lcSelRegion = lcRegionFilter;
                    }

                    // Branch follows the same rule: more than two comma-separated entries show the
                    // first three plus "...", otherwise the filter text is used unchanged.
                    lcBranch = lcBranchFilter.Split(',').ToList();
                    lcSelBranch = string.Empty;
                    if (lcBranch.Count > 2)
                    {
                        string[] branch;
                        branch = lcBranchFilter.Split(',');
                        lcSelBranch = branch[0] + ',' + branch[1] + ',' + branch[2] + "...";
                    }
                    else
                    {
                        lcSelBranch = lcBranchFilter;
                    }

                    // Book type text is split on ';' rather than ','. With two or more entries,
                    // the first two are joined with a comma and "..." is appended; for example,
                    // "X;Y;Z" gives "X,Y...". The threshold here is more than one entry, not more
                    // than two as for zone.
                    lcBookType = cbcBookType.Text.Split(';').ToList();
                    lcBookTypSel = string.Empty;
                    if (lcBookType.Count > 1)
                    {
                        string[] bookType;
                        bookType = cbcBookType.Text.Split(';');
                        lcBookTypSel = bookType[0] + ',' + bookType[1] + "...";
                    }
                    else
                    {
                        lcBookTypSel = cbcBookType.Text;
                    }

                    // Product category uses the two-entry rule of book type but splits on ',';
                    // "P,Q" becomes "P,Q..." even though nothing was dropped.
                    lcProdCat = cbcProdCat.Text.Split(',').ToList();
                    lcProdCatSel = string.Empty;
                    if (lcProdCat.Count > 1)
                    {
                        string[] prodCat;
                        prodCat = cbcProdCat.Text.Split(',');
                        lcProdCatSel = prodCat[0] + ',' + prodCat[1] + "...";
                    }
                    else
                    {
                        lcProdCatSel = cbcProdCat.Text;
                    }

                    // Exchange follows the same two-entry, comma-split rule as product category.
                    lcExchCat = cbcExchange.Text.Split(',').ToList();
                    lcExchCatSel = string.Empty;
                    if (lcExchCat.Count > 1)
                    {
                        string[] exchCat;
                        exchCat = cbcExchange.Text.Split(',');
                        lcExchCatSel = exchCat[0] + ',' + exchCat[1] + "...";
                    }
                    else
                    {
                        lcExchCatSel = cbcExchange.Text;
                    }

                    // Each header message prefers an "All ..." label over the summary. Exchange
                    // and book type use it when their check box is ticked; a null IsChecked counts
                    // as unticked, because ?? false binds before the conditional. Zone, region,
                    // branch and product use it when their editor is disabled.
                    lcExchMessage = chkEntireExch.IsChecked ?? false ? "All Exchange" : lcExchCatSel;
                    lcZoneMessage = !cbcZone.IsEnabled ? "All Zone" : lcSelZone;
                    lcRegionMessage = !leRegion.IsEnabled ? "All Region" : lcSelRegion;
                    lcBranchMessage = !leBranch.IsEnabled ? "All Branch" : lcSelBranch;
                    lcBookTypeMessage = chkBookType.IsChecked ?? false ? "All Book Type" : lcBookTypSel;
                    lcProductMessage = !cbcProdCat.IsEnabled ? "All Product" : lcProdCatSel;
                    // Both settlement bounds are blanked when the exchange message is "All
                    // Exchange". The test compares message text, so it also fires if the exchange
                    // text itself reads "All Exchange". Otherwise tnStartsettlement and
                    // tnEndSettlement are passed as their ToString text.
                    lcSettlementfrom = lcExchMessage == "All Exchange" ? "" : tnStartsettlement.ToString();
                    lcSettlementto = lcExchMessage == "All Exchange" ? "" : tnEndSettlement.ToString();
                    // The option flag is sent as a one-letter string: "Y" when chkOption is
                    // ticked, and "N" otherwise, including when its state is null.
                    lcOptionTurnover = chkOption.IsChecked ?? false ? "Y" : "N";

                    // lcFile replaces ".txt" in ZipName with ".xml". The local reports below
                    // instead name their file from ZipName with ".zip" removed, while the server
                    // branch uses lcFile.
                    lcFile = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");

                    // The result is unpacked before any report object is created, with ".xml" and
                    // false passed to UnZipFile.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    // The three daily-cumulative option types use DailyCumulCompairRpt,
                    // ClientBrok1706 uses InstrumentTurn, and every other option type uses
                    // CrossMonth.
                    if (OptionType == "BranchHOBr1004" || OptionType == "RegionalBr1324" || OptionType == "zonebrok1344")
                    {
                        DailyCumulCompairRpt xrss = new DailyCumulCompairRpt();
                        // Only report numbers 299, 300 and 301 get a heading here, each ending
                        // with CurrentCompany.FinancialYear. For any other number, this code
                        // leaves hdMainHeading as the report defines it.
                        if (lcReportNo == "299")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "Branch-ho Brokerage Compare Daily-Cumulative Comparision For F.Y. " + CurrentCompany.FinancialYear;
                            // Visible = false keeps the parameter out of the DevExpress parameters
                            // panel, so the heading is set in code and the user is not prompted
                            // for it.
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "300")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "Regional Brokerage Compare Daily-Cumulative Comparision For F.Y. " + CurrentCompany.FinancialYear;
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "301")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "Zonal Brokerage Comparision Daily-Cumulative Comparision For F.Y. " + CurrentCompany.FinancialYear;
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        // Unlike CrossMonth below, this report receives only ZipName without
                        // ".zip"; no report number or run date is packed into the name.
                        xrss.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        xrss.Parameters["hdFromDate"].Value = ddpFromDate.DisplayText;
                        xrss.Parameters["hdToDate"].Value = ddpToDate.DisplayText;
                        xrss.Parameters["hdReportNo"].Value = lcReportNo;
                        xrss.Parameters["hdExchange"].Value = lcExchMessage;
                        xrss.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        xrss.Parameters["hdZone"].Value = lcZoneMessage;
                        xrss.Parameters["hdRegion"].Value = lcRegionMessage;
                        xrss.Parameters["hdBranch"].Value = lcBranchMessage;
                        xrss.Parameters["hdCode"].Value = lcCodeHeading;
                        xrss.Parameters["hdName"].Value = lcNameHeading;
                        xrss.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        xrss.Parameters["hdSettlementTo"].Value = lcSettlementto;
                        xrss.Parameters["hdProduct"].Value = lcProductMessage;
                        xrss.Parameters["hdOption"].Value = lcOptionTurnover;
                        // The company address is the two address lines joined by a single space.
                        xrss.Parameters["hdCompAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        // The ReportModel instance is not stored in a variable, so everything done
                        // with the report is left to its constructor, which receives the report,
                        // this control, null and true.
                        new ReportModel(xrss, this, null, true);
                    }
                    else if (OptionType == "ClientBrok1706")
                    {
                        // InstrumentTurn gets no date range, code or name headings, product or
                        // option parameters from this code; it gets client code and name,
                        // telephone number and financial year instead.
                        InstrumentTurn xrss = new InstrumentTurn();

                        xrss.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        xrss.Parameters["hdReportNo"].Value = lcReportNo;
                        xrss.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        xrss.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        xrss.Parameters["hdExchange"].Value = lcExchMessage;
                        xrss.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        xrss.Parameters["hdZone"].Value = lcZoneMessage;
                        xrss.Parameters["hdRegion"].Value = lcRegionMessage;
                        xrss.Parameters["hdBranch"].Value = lcBranchMessage;
                        xrss.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        xrss.Parameters["hdSettlementTo"].Value = lcSettlementto;
                        xrss.Parameters["lcClientCode"].Value = lcClientCode;
                        xrss.Parameters["lcClientName"].Value = lcClientName;
                        xrss.Parameters["hdCompAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                        new ReportModel(xrss, this, null, true);
                    }
                    else
                    {

                        CrossMonth xrss = new CrossMonth();

                        // lcFileName packs four values into one comma-separated string, in this
                        // order: ZipName without ".zip", lcReportNo, CurrentCompany.CRUNDATE and
                        // CurrentCompany.CRUNTIME. For example, "R1.zip" with report 246 gives
                        // "R1,246," followed by the run date and time. Changing the order or the
                        // separator changes the one string the report receives.
                        xrss.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "") + "," + lcReportNo + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME;
                        // The heading is chosen by report number, and any number without its own
                        // case gets the generic "CROSS MONTH COMPARISON DETAILS". Every case also
                        // hides the parameter from the prompt.
                        if (lcReportNo == "310")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "REGION WISE SEGMENT COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "318")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "ZONAL WISE SEGMENT COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "239")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "CLIENT WISE CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "246")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "BRANCH WISE CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "244")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "INTRODUCER CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "248")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "FAMILY WISE CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "250")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "REGION WISE CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "252")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "ZONAL WISE CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "255")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "DEALER WISE CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else if (lcReportNo == "257")
                        {
                            xrss.Parameters["hdMainHeading"].Value = "TEAM LEADER CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        else
                        {
                            xrss.Parameters["hdMainHeading"].Value = "CROSS MONTH COMPARISON DETAILS";
                            xrss.Parameters["hdMainHeading"].Visible = false;
                        }
                        // The remaining parameters are the same for every heading. The dates are
                        // taken from the date editors' DisplayText, so they arrive in whatever
                        // format those editors show.
                        xrss.Parameters["hdFromDate"].Value = ddpFromDate.DisplayText;
                        xrss.Parameters["hdToDate"].Value = ddpToDate.DisplayText;
                        xrss.Parameters["hdReportNo"].Value = lcReportNo;
                        xrss.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        xrss.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        xrss.Parameters["hdExchange"].Value = lcExchMessage;
                        xrss.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        xrss.Parameters["hdZone"].Value = lcZoneMessage;
                        xrss.Parameters["hdRegion"].Value = lcRegionMessage;
                        xrss.Parameters["hdBranch"].Value = lcBranchMessage;
                        xrss.Parameters["hdCode"].Value = lcCodeHeading;
                        xrss.Parameters["hdName"].Value = lcNameHeading;
                        xrss.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        xrss.Parameters["hdSettlementTo"].Value = lcSettlementto;
                        xrss.Parameters["lcClientCode"].Value = lcClientCode;
                        xrss.Parameters["lcClientName"].Value = lcClientName;
                        xrss.Parameters["hdProduct"].Value = lcProductMessage;
                        xrss.Parameters["hdOption"].Value = lcOptionTurnover;
                        xrss.Parameters["hdCompAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        // Same hand-off as for DailyCumulCompairRpt above: the constructed
                        // ReportModel is not kept.
                        new ReportModel(xrss, this, null, true);
                    }
                    #endregion
                }
                else
                {
                    // This branch calls ErrorHandle a second time and builds the preview only when
                    // it returns true.
                    if (DeCompressor.ErrorHandle(e.Error, "Message Box", null, ""))
                    {
                        #region Server Report Preview
                        // The summary and message fields are built exactly as in the client-side
                        // branch, so both paths print the same filter headers for the same
                        // selections.
                        lcZone = lcZoneFilter.Split(',').ToList();
                        lcSelZone = string.Empty;
                        if (lcZone.Count > 2)
                        {
                            string[] zone;
                            zone = lcZoneFilter.Split(',');
                            lcSelZone = zone[0] + ',' + zone[1] + ',' + zone[2] + "...";
                        }
                        else
                        {
                            lcSelZone = lcZoneFilter;
                        }

                        lcRegion = lcRegionFilter.Split(',').ToList();
                        lcSelRegion = string.Empty;
                        if (lcRegion.Count > 2)
                        {
                            string[] region;
                            region = lcRegionFilter.Split(',');
                            lcSelRegion = region[0] + ',' + region[1] + ',' + region[2] + "...";
                        }
                        else
                        {
                            lcSelRegion = lcRegionFilter;
                        }

                        lcBranch = lcBranchFilter.Split(',').ToList();
                        lcSelBranch = string.Empty;
                        if (lcBranch.Count > 2)
                        {
                            string[] branch;
                            branch = lcBranchFilter.Split(',');
                            lcSelBranch = branch[0] + ',' + branch[1] + ',' + branch[2] + "...";
                        }
                        else
                        {
                            lcSelBranch = lcBranchFilter;
                        }

                        lcBookType = cbcBookType.Text.Split(';').ToList();
                        lcBookTypSel = string.Empty;
                        if (lcBookType.Count > 1)
                        {
                            string[] bookType;
                            bookType = cbcBookType.Text.Split(';');
                            lcBookTypSel = bookType[0] + ',' + bookType[1] + "...";
                        }
                        else
                        {
                            lcBookTypSel = cbcBookType.Text;
                        }

                        lcProdCat = cbcProdCat.Text.Split(',').ToList();
                        lcProdCatSel = string.Empty;
                        if (lcProdCat.Count > 1)
                        {
                            string[] prodCat;
                            prodCat = cbcProdCat.Text.Split(',');
                            lcProdCatSel = prodCat[0] + ',' + prodCat[1] + "...";
                        }
                        else
                        {
                            lcProdCatSel = cbcProdCat.Text;
                        }

                        lcExchCat = cbcExchange.Text.Split(',').ToList();
                        lcExchCatSel = string.Empty;
                        if (lcExchCat.Count > 1)
                        {
                            string[] exchCat;
                            exchCat = cbcExchange.Text.Split(',');
                            lcExchCatSel = exchCat[0] + ',' + exchCat[1] + "...";
                        }
                        else
                        {
                            lcExchCatSel = cbcExchange.Text;
                        }

                        lcExchMessage = chkEntireExch.IsChecked ?? false ? "All Exchange" : lcExchCatSel;
                        lcZoneMessage = !cbcZone.IsEnabled ? "All Zone" : lcSelZone;
                        lcRegionMessage = !leRegion.IsEnabled ? "All Region" : lcSelRegion;
                        lcBranchMessage = !leBranch.IsEnabled ? "All Branch" : lcSelBranch;
                        lcBookTypeMessage = chkBookType.IsChecked ?? false ? "All Book Type" : lcBookTypSel;
                        lcProductMessage = !cbcProdCat.IsEnabled ? "All Product" : lcProdCatSel;
                        lcSettlementfrom = lcExchMessage == "All Exchange" ? "" : tnStartsettlement.ToString();
                        lcSettlementto = lcExchMessage == "All Exchange" ? "" : tnEndSettlement.ToString();
                        lcOptionTurnover = chkOption.IsChecked ?? false ? "Y" : "N";

                        // Here lcFile, the ".xml" form of ZipName, is what the server report
                        // receives as its file name.
                        lcFile = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");

                        // CrossMonthPrintFile is hidden again before the preview model is created.
                        CrossMonthPrintFile.Hide();
                        // ReportPreviewModel names a report by its full type name, and
                        // ReportServiceFactory.Instance supplies the client used to reach the
                        // report service. Parameters are set by name on the model, not on a local
                        // report object.
                        ReportPreviewModel model = new ReportPreviewModel();

                        // The daily-cumulative option types preview DailyCumulCompairRpt. The
                        // second test matches every other option type except ClientBrok1706, and
                        // those preview CrossMonth.
                        if (OptionType == "BranchHOBr1004" || OptionType == "RegionalBr1324" || OptionType == "zonebrok1344")
                        {
                            model.ReportName = "FenraTo.Web.Reports.DailyCumulCompairRpt";
                            model.ServiceClientFactory = ReportServiceFactory.Instance;
                            // string.Format("{0}", lcFile) yields lcFile's text, or an empty
                            // string if it is null; unlike the CrossMonth case, nothing is
                            // appended to it.
                            model.Parameters["lcFileName"].Value = string.Format("{0}", lcFile);
                            // The same three report numbers as in the local branch get headings
                            // with the financial year, and each is hidden from the prompt.
                            if (lcReportNo == "299")
                            {
                                model.Parameters["hdMainHeading"].Value = "Branch-ho Brokerage Compare Daily-Cumulative Comparision For F.Y. " + CurrentCompany.FinancialYear;
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "300")
                            {
                                model.Parameters["hdMainHeading"].Value = "Regional Brokerage Compare Daily-Cumulative Comparision For F.Y. " + CurrentCompany.FinancialYear;
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "301")
                            {
                                model.Parameters["hdMainHeading"].Value = "Zonal Brokerage Comparision Daily-Cumulative Comparision For F.Y. " + CurrentCompany.FinancialYear;
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                        }
                        else if (OptionType != "ClientBrok1706" && OptionType != "BranchHOBr1004" && OptionType != "RegionalBr1324" && OptionType != "zonebrok1344")
                        {
                            model.ReportName = "FenraTo.Web.CrossMonth";
                            model.ServiceClientFactory = ReportServiceFactory.Instance;
                            // Same four-part comma-separated file name as the local CrossMonth
                            // report, but built from lcFile, the ".xml" name, rather than from
                            // ZipName without ".zip".
                            model.Parameters["lcFileName"].Value = string.Format("{0}", lcFile) + "," + lcReportNo + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME;
                            // Heading per report number, with the generic heading as fallback. The
                            // cases are in a different order from the local branch, but every
                            // number handled in both lists maps to the same text.
                            if (lcReportNo == "246")
                            {
                                model.Parameters["hdMainHeading"].Value = "BRANCH WISE CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "257")
                            {
                                model.Parameters["hdMainHeading"].Value = "TEAM LEADER CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "244")
                            {
                                model.Parameters["hdMainHeading"].Value = "INTRODUCER CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "255")
                            {
                                model.Parameters["hdMainHeading"].Value = "DEALER WISE CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "250")
                            {
                                model.Parameters["hdMainHeading"].Value = "REGION WISE CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "252")
                            {
                                model.Parameters["hdMainHeading"].Value = "ZONAL WISE CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "248")
                            {
                                model.Parameters["hdMainHeading"].Value = "FAMILY WISE CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "318")
                            {
                                model.Parameters["hdMainHeading"].Value = "ZONAL WISE SEGMENT COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else if (lcReportNo == "310")
                            {
                                model.Parameters["hdMainHeading"].Value = "REGION WISE SEGMENT COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                            else
                            {
                                model.Parameters["hdMainHeading"].Value = "CROSS MONTH COMPARISON DETAILS";
                                model.Parameters["hdMainHeading"].Visible = false;
                            }
                        }
                        // These parameters are set after the branch-specific ones and apply to
                        // whichever report name was chosen. They are the same set the local
                        // CrossMonth report receives.
                        model.Parameters["hdFromDate"].Value = ddpFromDate.DisplayText;
                        model.Parameters["hdToDate"].Value = ddpToDate.DisplayText;
                        model.Parameters["hdReportNo"].Value = lcReportNo;
                        model.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        model.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        model.Parameters["hdExchange"].Value = lcExchMessage;
                        model.Parameters["hdBookType"].Value = lcBookTypeMessage;
                        model.Parameters["hdZone"].Value = lcZoneMessage;
                        model.Parameters["hdRegion"].Value = lcRegionMessage;
                        model.Parameters["hdBranch"].Value = lcBranchMessage;
                        model.Parameters["hdCode"].Value = lcCodeHeading;
                        model.Parameters["hdName"].Value = lcNameHeading;
                        model.Parameters["hdSettlement"].Value = lcSettlementfrom;
                        model.Parameters["hdSettlementTo"].Value = lcSettlementto;
                        model.Parameters["lcClientCode"].Value = lcClientCode;
                        model.Parameters["lcClientName"].Value = lcClientName;
                        model.Parameters["hdProduct"].Value = lcProductMessage;
                        model.Parameters["hdOption"].Value = lcOptionTurnover;
                        model.Parameters["hdCompAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        // ReportProgressBar.ShowReport receives the model with the same trailing
                        // arguments (this, null, true) that the local path passes to the
                        // ReportModel constructor.
                        ReportProgressBar.ShowReport(model, this, null, true);
                        #endregion
                    }
                }

            }
            catch (Exception ex)
            {
                // Any exception in the handler is shown through MessageHelper with a "01~" prefix,
                // the exception message and this method's name taken by reflection; it is not
                // rethrown.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
