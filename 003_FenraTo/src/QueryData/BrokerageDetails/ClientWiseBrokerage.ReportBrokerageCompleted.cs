/*
 * Handles completion of the asynchronous brokerage request and turns the returned data into a
 * printable report. It first detaches itself, re-enables the filter controls and clears the busy
 * indicator. Only when DeCompressor accepts both the error and the result does it go on to build
 * the report. Filter selections are shortened into header strings, the report's XML data file is
 * fetched and renamed, and the report class is picked from lcMainHeading. Parameters are then set
 * on that report and it is passed with this control to ReportModel, while any exception clears the
 * busy state and is logged.
 */
using AppControls;
using System;
using Model;
using System.Collections.Generic;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Modal;
using DevExpress.Xpf.Core.Serialization;
using System.Reflection;
using DevExpress.Xpf.Docking;
using System.Windows;
using System.Windows.Controls;
using FenraTo.ReportDataProxy;

namespace FenraTo.QueryData.BrokerageDetails
{
    /// <summary>
    /// Interaction logic for ClientwiseBrokerage.xaml
    /// </summary>
    ///
    public partial class ClientWiseBrokerage : BaseControl, IBaseControl
    {
        void loRptBrokSrv_getBrokerageCompleted(object sender, getBrokerageCompletedEventArgs e)
        {
            try
            {
                // Removing the handler before anything else means a fresh subscription for the
                // next request cannot leave a second copy of this method attached to the same
                // service event.
                loRptBrokSrv.getBrokerageCompleted -= new EventHandler<getBrokerageCompletedEventArgs>(loRptBrokSrv_getBrokerageCompleted);
                // The controls are restored before the error check, so the form becomes usable
                // again whether the call succeeded or failed.
                TextEnable();
                CheckEditClick();
                BtnBasic.IsEnabled = true;
                cbcTransactionType.IsEnabled = true;
                DosEnableDisable(true);
                biClientBrok.IsBusy = false;

                List<Model.ListContainer> ListPhyPath = null;
                // Because of the short-circuit, Execute runs only when ErrorHandle returns true
                // for e.Error.
                if (DeCompressor.ErrorHandle(e.Error, "Error Window") && DeCompressor.Execute(e.Result, e.Error, out ListPhyPath))
                {
                    DosEnableDisable(true);
                    // The data file name is the returned zip name with ".txt" swapped for ".xml",
                    // so "r1.txt" becomes "r1.xml". A null ZipName converts to an empty string,
                    // which later skips the download.
                    string f = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                    string lcExchange = string.Empty;
                    // IsChecked is a nullable bool, so only an explicit true selects every
                    // exchange.
                    lcExchange = chkEntireExch.IsChecked == true ? "All Exchange" : cbcExchange.Text;
                    string[] fruit;
                    List<string> list;
                    string strZone = lcZoneFilter;
                    // Zones are split on commas, and three or more entries are cut to the first
                    // three plus "...". For example, "N,S,E,W" becomes "N,S,E...".
                    fruit = strZone.Split(new char[] { ',' });
                    list = new List<string>(fruit);
                    string strFilterZone = string.Empty;
                    if (list.Count > 2)
                    {
                        strFilterZone = fruit[0] + "," + fruit[1] + "," + fruit[2] + "...";
                    }
                    else
                    {
                        strFilterZone = lcZoneFilter;
                    }
                    string[] regionfruit;
                    List<string> regionlist;
                    string strRegion = lcRegionFilter;
                    // Regions follow the same three-entry rule as zones.
                    regionfruit = strRegion.Split(new char[] { ',' });
                    regionlist = new List<string>(regionfruit);
                    string strFilterRegion = string.Empty;
                    if (regionlist.Count > 2)
                    {
                        strFilterRegion = regionfruit[0] + "," + regionfruit[1] + "," + regionfruit[2] + "...";
                    }
                    else
                    {
                        strFilterRegion = lcRegionFilter;
                    }
                    string[] BranchFruit;
                    List<string> BranchList;
                    string strBranch = lcBranchFilter;
                    // Branches follow the same three-entry rule as zones.
                    BranchFruit = strBranch.Split(new char[] { ',' });
                    BranchList = new List<string>(BranchFruit);
                    string strFilterBranch = string.Empty;
                    if (BranchList.Count > 2)
                    {
                        strFilterBranch = BranchFruit[0] + "," + BranchFruit[1] + "," + BranchFruit[2] + "...";
                    }
                    else
                    {
                        strFilterBranch = lcBranchFilter;
                    }
                    string[] ProFruit;
                    List<string> ProList;
                    string strBookType = cbcBookType.Text;
                    // Book types are split on semicolons but rejoined with a comma, and two or
                    // more entries keep only the first two. For example, "A;B;C" becomes "A,B...".
                    ProFruit = strBookType.Split(new char[] { ';' });
                    ProList = new List<string>(ProFruit);
                    string strFilterBookType = string.Empty;
                    if (ProList.Count > 1)
                    {
                        strFilterBookType = ProFruit[0] + "," + ProFruit[1] + "...";
                    }
                    else
                    {
                        strFilterBookType = cbcBookType.Text;
                    }

                    string[] BookFruit;
                    List<string> BookList;
                    string strProCat = cbcProdCat.Text;
                    // Product categories are split on commas and cut to their first two entries.
                    BookFruit = strProCat.Split(new char[] { ',' });
                    BookList = new List<string>(BookFruit);
                    string strFilterProCat = string.Empty;
                    if (BookList.Count > 1)
                    {
                        strFilterProCat = BookFruit[0] + "," + BookFruit[1] + "...";
                    }
                    else
                    {
                        strFilterProCat = cbcProdCat.Text;
                    }
                    // An empty filter string means nothing was picked, so the header shows the
                    // "All" label instead of the shortened list.
                    string lcFilterZone = lcZoneFilter == String.Empty ? "All Zone" : strFilterZone;
                    string lcFilterRegion = lcRegionFilter == String.Empty ? "All Region" : strFilterRegion;
                    string lcFilterBranch = lcBranchFilter == String.Empty ? "All Branch" : strFilterBranch;
                    // Product, book type and firm choose their "All" label from whether the
                    // control is enabled, not from its text.
                    string lcFilterProduct = cbcProdCat.IsEnabled == false ? "All Product" : strFilterProCat;
                    string lcFilterBookType = cbcBookType.IsEnabled == false ? "All Book Type" : strFilterBookType;
                    string lcFilterTransType = cbcTransactionType.Text;

                    // The settlement range is left blank when every exchange is chosen. The check
                    // compares against the same literal assigned when lcExchange was built.
                    string lcSettlementFrom = lcExchange == "All Exchange" ? string.Empty : tnStartsettlement.ToString();
                    string lcSettlementTo = lcExchange == "All Exchange" ? string.Empty : tnEndSettlement.ToString();
                    string lcStartDate = ddpFromDate.DisplayText;
                    string lcEndDate = ddpToDate.DisplayText;
                    string lcFilterFirm = cbcFirm.IsEnabled == false ? "All Firm" : cbcFirm.Text;
                    if (!string.IsNullOrWhiteSpace(f))
                    {
                        // The file is fetched with a blocking call on the service, and a null
                        // result skips both the unzip and the rename.
                        Model.clsZipFile ds = loRptBrokSrv.DownloadFile(f);
                        if (ds != null)
                        {
                            DeCompressor.UnZipFile(ds, ".xml", false);
                            // After unzipping, the file with the ".zip" name in the download
                            // folder is renamed to f. File.Move throws if the target already
                            // exists, and that exception lands in the catch below.
                            System.IO.File.Move(bllBase.getDownloadPath() + ds.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + f);
                        }
                    }
                    ClientBrokPrintFile.Hide();
                    // The report is typed dynamic, so each class's Parameters lookups are bound
                    // only at run time.
                    dynamic rpt = null;
                    // TERMINAL and DAILY share one report layout, and any heading not matched
                    // below falls through to Brok.
                    if (lcMainHeading == "TERMINAL" || lcMainHeading == "DAILY")
                    {
                        rpt = new FenraTo.Web.TerminalwiseBrok();
                        TabHeader = "Terminalwise Brokerage Report";
                    }
                    else if (lcMainHeading == "SETTLEMENT")
                    {
                        rpt = new FenraTo.Web.SettlementwiseBrok();
                        TabHeader = "Settlementwise Brokerage Report";
                    }
                    else if (lcMainHeading == "LEVELBROK")
                    {
                        rpt = new FenraTo.Web.LevelBrok();
                        TabHeader = "Level Distribution Report";
                        // Only the LEVELBROK, SUB-BROKER and GROSS-REFUND reports get the two
                        // address lines as separate parameters.
                        rpt.Parameters["hdAddress1"].Value = CurrentCompany.address1;
                        rpt.Parameters["hdAddress2"].Value = CurrentCompany.address2;
                    }
                    else if (lcMainHeading == "SUB-BROKER")
                    {
                        rpt = new FenraTo.Web.RefundBrokerage();
                        TabHeader = "Sub-Brokerage Report";
                        rpt.Parameters["hdAddress1"].Value = CurrentCompany.address1;
                        rpt.Parameters["hdAddress2"].Value = CurrentCompany.address2;
                    }
                    else if (lcMainHeading == "GROSS-REFUND")
                    {
                        rpt = new FenraTo.Web.GrossRefundComparision();
                        TabHeader = "Sub-Broker wise Gross-Refund Report";
                        // The page-skip option reaches the report as 1 when checked and 0
                        // otherwise, including when it is null.
                        rpt.Parameters["hnSkipPage"].Value = chkPageSkip.IsChecked == true ? 1 : 0;
                        rpt.Parameters["hdAddress1"].Value = CurrentCompany.address1;
                        rpt.Parameters["hdAddress2"].Value = CurrentCompany.address2;
                    }
                    else
                    {
                        rpt = new FenraTo.Web.Brok();
                        TabHeader = "Clientwise Brokerage Report";
                    }
                    // Four values are packed here, separated by commas: data file name, report
                    // number, run date and run time.
                    rpt.Parameters["lcFileName"].Value = string.Format("{0}", f) + "," + lcReportNo + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME; //when user uses export functionality in the report's toolbar then pdf file should be saved with this name
                    rpt.Parameters["hdReportNo"].Value = lcReportNo;
                    rpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rpt.Parameters["hdExchange"].Value = lcExchange;
                    rpt.Parameters["hdZone"].Value = lcFilterZone;
                    rpt.Parameters["hdRegion"].Value = lcFilterRegion;
                    rpt.Parameters["hdBranch"].Value = lcFilterBranch;
                    rpt.Parameters["hdProduct"].Value = lcFilterProduct;
                    rpt.Parameters["hdBooktype"].Value = lcFilterBookType;
                    rpt.Parameters["hdTransaction"].Value = lcFilterTransType;
                    rpt.Parameters["hdsettlementfrom"].Value = lcSettlementFrom;
                    rpt.Parameters["hdsettlementto"].Value = lcSettlementTo;
                    rpt.Parameters["hdstartdate"].Value = lcStartDate;
                    rpt.Parameters["hdenddate"].Value = lcEndDate;
                    rpt.Parameters["hdFirmCode"].Value = lcFilterFirm;
                    // The code and name column headings come from fields set outside this method.
                    rpt.Parameters["hdCode"].Value = lcCodeHeading;
                    rpt.Parameters["hdName"].Value = lcNameHeading;
                    // Both address lines are joined with two spaces to make the single header
                    // address.
                    rpt.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + "  " + CurrentCompany.address2;
                    // For example, "SETTLEMENT" becomes "SETTLEMENT WISE BROKERAGE REPORT".
                    rpt.Parameters["hdMainHeading"].Value = lcMainHeading + " WISE BROKERAGE REPORT"; ;
                    var model = new ReportModel(rpt, this);
                }
            }
            catch (Exception ex)
            {
                // Both busy flags are reset so a failure does not leave the form locked. Any
                // controls not yet re-enabled when the exception happened stay as they were.
                base.IsLoading = false;
                biClientBrok.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
