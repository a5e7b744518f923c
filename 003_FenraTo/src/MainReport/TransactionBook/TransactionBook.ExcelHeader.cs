/*
 * Builds a report title from the selected report option and stores it in sRepHdr. The title draws
 * on the company's financial year, the date pickers and the ticked settlement rows. The ticked
 * settlements are first flattened into _SelectedString, which several titles embed after an
 * "Exchange/ BookType" label. In each title a "|" separates the report name and year from the
 * parameter part, such as dates, book types, sort order or depository. Called without an argument,
 * the method also assigns the title to the CustomReportHeader of the grid tables chosen by
 * OptionType; with an argument, the result stays only in the fields.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Data.SqlClient;
using AppControls;
using Model;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook
    {
        /// <summary>
        /// ExcelCk is only compared with null and its content is never read. Any non-null value,
        /// even an empty string, means the title is computed but no table header is assigned.
        /// </summary>
        void ExcelHeaderFunc(string ExcelCk = null)
        {
            // The whole body is skipped when BillGenSttVer, BillGenStampVer and BillGenClientVer
            // are all true. In that case sRepHdr and _SelectedString keep whatever they held
            // before the call.
            if (BillGenSttVer == false || BillGenStampVer == false || BillGenClientVer == false)
            {
                // Cleared first because the loop below appends with +=. Without this, a second
                // call would keep the earlier selections ahead of the new ones.
                _SelectedString = string.Empty;
                // With a null or empty settlement list the string stays empty, so titles that
                // embed it show nothing after "Exchange/ BookType : ".
                if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                {
                    // Only rows whose NSelect is true contribute, in the order they appear in
                    // _listSettlementEntity.
                    List<getSettlementMaster> lstDateFormat = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

                    for (int i = 0; i < lstDateFormat.Count; i++)
                    {
                        // The first and last format arguments are empty strings, so each row adds
                        // "EXCHCODE,GROUPNAME,VALLAN; ". For example, two ticked rows A/G1/101 and
                        // B/G2/202 give "A,G1,101; B,G2,202; ", trailing space included.
                        _SelectedString += string.Format("{0}{1},{2},{3};{4} ", "", lstDateFormat[i].EXCHCODE, lstDateFormat[i].GROUPNAME, lstDateFormat[i].VALLAN, "");
                    }
                    lstDateFormat = null;
                }
                // The option checks for 2885 and 2899 are separate if statements, and the check
                // for 2886 starts the else-if chain. Each check compares against a different
                // literal, so at most one branch assigns sRepHdr for a given OptionType.
                if (OptionType == "brMarginPled2885")
                {
                    // The "dd/MM/yyyy" format pads day and month to two digits and writes a
                    // four-digit year. In .NET the "/" becomes the current culture's date
                    // separator.
                    sRepHdr = "Pledgor-RePledge Balance For F.Y. " + CurrentCompany.FinancialYear + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                }
                if (OptionType == "brMarginPled2899")
                {
                    sRepHdr = "Repledge-Pledge Reconcilation For F.Y. " + CurrentCompany.FinancialYear + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                }
                // If OptionType matches no branch in this chain or the two checks above, sRepHdr
                // is not assigned and keeps its previous value. Later branches differ in which
                // controls they read. brShareRegis1581, brShareRegis2198 and brShareRegisDemat
                // append ccboOrderDataBy.EditValue. brShareRegis1441 appends cboTransType.Text as
                // the transaction type. brAddonUtili1304 and brAddonUtili1415 share one branch,
                // choose the title with a ternary and append cboTransType.Text as the depository.
                if (OptionType == "brMarginPled2886")
                {
                    // In the branches below, the end date comes from different pickers depending
                    // on the option. Most use dtEndDate. brBrokerageD2788 uses dtEntrydate,
                    // brDematStock829 and brVallanWise294 use dtStart, and brDematStock822 shows
                    // dtStart and dtEnd as the range. brMainReport2317 shows only dtStart.
                    // brSpanMargin1154 and brSpanMargin1156 produce identical titles. The three
                    // brFirmIncorp/brSEBIInspec2621 options carry only the financial year.
                    // brMISReports791 is matched with Contains, so any OptionType that includes
                    // that text takes that branch.
                    sRepHdr = "POA - Pledge Reconcilation For F.Y. " + CurrentCompany.FinancialYear + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                }
                else if (OptionType == "brDematStock824")
                    sRepHdr = "Auto Inter Settlement Transfer For F.Y. " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brMISReports576")
                    sRepHdr = "Net Position Checklist For F.Y. " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brMainReport485")
                    sRepHdr = "Combined Transactions for the Financial Year : " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");

                else if (OptionType == "brBrokerageD344")
                    sRepHdr = "Transactions Wise Brokerage for the Financial Year : " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brBrokerageD2788")
                    sRepHdr = "Sebi Brokerage Violation for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + "End Date: " + dtEntrydate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brShareRegis1441")
                    sRepHdr = "Demat Register for the Financial Year : " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") +
                        ", Transaction Type: " + cboTransType.Text;
                else if (OptionType == "brShareRegis1443")
                    sRepHdr = "POA To NBFC Beneficiary Transfer for the Financial Year : " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brShareRegis1488")
                    sRepHdr = "Notional Pool to Pool Transfer Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brShareRegis1581")
                    sRepHdr = "Pledge Register Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy")
                        + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + " Order Data By: " + ccboOrderDataBy.EditValue;

                else if (OptionType == "brShareRegis2198")
                    sRepHdr = "Demat Register Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy")
                         + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + " Order Data By: " + ccboOrderDataBy.EditValue;

                else if (OptionType == "brMISReports583")
                    sRepHdr = "Daily Transaction Summary Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brMISReports559")
                    sRepHdr = "Margin Money Checklist for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brSpanMargin1154")
                    sRepHdr = "Span Margin Concentration for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brSpanMargin1156")
                    sRepHdr = "Span Margin Concentration for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brSystemSupp2402")
                    sRepHdr = "STT Verification for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brSystemSupp2859")
                    sRepHdr = "Stamp Verification for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");

                else if (OptionType == "brSystemSupp2403")
                    sRepHdr = "RMS Fee Verification for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brSystemSupp2427")
                    sRepHdr = "Client Margin Verification : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brMISReports1489")
                    sRepHdr = "Anti-Money Laundering for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brAddonUtili1304" || OptionType.Equals("brAddonUtili1415"))
                    sRepHdr = (OptionType == "brAddonUtili1304" ? "Mark POA Transfer for the Financial Year : " : "Re-Initialiation of Demat ID for the F.Y. : ") + CurrentCompany.FinancialYear + "|Exchange/ BookType : " + _SelectedString + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " Depository: " + cboTransType.Text;
                else if (OptionType == "brDematStock829")
                    sRepHdr = "Auto Hold Internal Deliveries Between Settlement for the F.Y. : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtStart.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brVallanWise294")
                    sRepHdr = "Inter Settlement Deliveries for the F.Y. : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtStart.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brDematStock822")
                    sRepHdr = "Delete Stock Transfer for the F.Y. : " + CurrentCompany.FinancialYear + "|For Transaction Date : " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " Start Date: " + dtStart.DateTime.ToString("dd/MM/yyyy") + " End Date: " + dtEnd.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brsubcharge2591")
                    sRepHdr = "Subscription Charges for the F.Y. : " + CurrentCompany.FinancialYear + "|Transaction Date : " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brSEBIInspec2620")
                    sRepHdr = "Exchange Collateral for the F.Y. : " + CurrentCompany.FinancialYear + "|Transaction Date : " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brFirmIncorp2651")
                    sRepHdr = "State Master Details for the F.Y. : " + CurrentCompany.FinancialYear;
                else if (OptionType == "brSEBIInspec2621")
                    sRepHdr = "Sebi Exceptional Clients for the F.Y. : " + CurrentCompany.FinancialYear;
                else if (OptionType == "brFirmIncorp2652")
                    sRepHdr = "State Wise GST Details for the F.Y. : " + CurrentCompany.FinancialYear;
                else if (OptionType.Contains("brMISReports791"))
                    sRepHdr = "Basket Trading Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType == "brMainReport2317")
                    sRepHdr = "SEBI Qtrly Release Statement For F.Y. " + CurrentCompany.FinancialYear + "|SEBI Qtrly Release Report Date:" + dtStart.DateTime.ToString("dd/MM/yyyy");
                else if (OptionType.Equals("brShareRegisDemat"))
                    sRepHdr = "Demat Register Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy")
                         + " End Date: " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + " Order Data By: " + ccboOrderDataBy.EditValue;
                // Only in this mode does the title reach the grids; otherwise it stays in sRepHdr
                // for whatever runs after this method.
                if (ExcelCk == null)
                {
                    // brDematStock824 shows its result in three tables, so all three receive the
                    // same title. Any option not named in this if chain, including one that
                    // matched no title branch above, assigns sRepHdr only to tblTrnBook.
                    if (OptionType == "brDematStock824")
                    {
                        tblTrnBook.CustomReportHeader = sRepHdr;
                        tblSebiClientStockReport.CustomReportHeader = sRepHdr;
                        tblSebiClientFinanceReport.CustomReportHeader = sRepHdr;
                    }
                    else if (OptionType.Equals("brMISReports576"))
                    {
                        // For brMISReports576 only the two cash tables receive the title, and
                        // tblTrnBook's header is left as it was.
                        tblCashTrp1.CustomReportHeader = sRepHdr;
                        tblCashTrp2.CustomReportHeader = sRepHdr;
                    }
                    else if (OptionType == "brMainReport2317")
                    {
                        // brMainReport2317 gets the widest set: tblTrnBook, tblFlushOutClient and
                        // both SEBI client tables all receive the title.
                        tblTrnBook.CustomReportHeader = sRepHdr;
                        tblFlushOutClient.CustomReportHeader = sRepHdr;
                        tblSebiClientStockReport.CustomReportHeader = sRepHdr;
                        tblSebiClientFinanceReport.CustomReportHeader = sRepHdr;
                    }
                    else
                        tblTrnBook.CustomReportHeader = sRepHdr;
                }
            }
        }
    }
}
