/*
 * Exports the audit grid behind this screen to an Excel file, with a title, sheet names and
 * highlighted columns chosen by the OptionType string. ExcelClick first checks that the grid has
 * data, clears the grid filter and builds an operator and date caption from the on-screen
 * controls. One OptionType branch then sets the option text, a numeric code, the report header and
 * the export call. After any branch, or none, the option text and code go to the add-on service's
 * OptionHistory call, and the export's returned text is shown to the user.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using AppControls;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using TalteTra;
using DevExpress.Xpf.Grid;
using System.ServiceModel;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.Parameters;
using System.Windows.Interactivity;
using FenraTo.ServiceReference1;

namespace FenraTo.AuditReport
{
    /// <summary>
    /// Interaction logic for AuditBranchMaster.xaml
    /// </summary>
    public partial class AuditBranchMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Returns true when the grid had data and an export was attempted, and false when there
        /// was nothing to export. The caller can use the result to tell the two cases apart. The
        /// shared fields lcFilter, sRepHdr and lcStr are overwritten here, so their earlier values
        /// do not survive a call.
        /// </summary>
        private bool ExcelClick()
        {
            // The grid's ItemsSource is the only guard. A bound but empty collection still passes
            // and goes on to export. A null source goes to the else branch, which never touches
            // IsLoading.
            if (grConAuditBranch.ItemsSource != null)
            {
                // These defaults matter when OptionType matches no branch below. lcOption then
                // stays empty and intOption stays 0, and both values are still sent to the option
                // history service.
                string lcOption = string.Empty;
                Int32 intOption = 0;
                // Set before any export work begins and cleared just before the successful return.
                // Callers bound to IsLoading see the busy state for the length of the export.
                IsLoading = true;
                // Clearing the grid's FilterString removes any filter the user applied in the
                // grid. The export then works on the full bound data, not a filtered subset.
                grConAuditBranch.FilterString = null;
                // lcFilter, sRepHdr and lcStr are class-level fields. Resetting them here means a
                // header or result message from an earlier export cannot carry over if no branch
                // below assigns them.
                lcFilter = string.Empty;
                sRepHdr = string.Empty;
                lcStr = string.Empty;
                // IsChecked is a nullable bool. Only an explicit true selects "All"; both
                // unchecked and indeterminate (null) fall through to the combo box text.
                if (chkOperator.IsChecked == true)
                {
                    lcFilter = " Operators : All ";
                }
                else
                {
                    // The operator caption is built from whatever text the combo box currently
                    // shows. For example, a Text of "ABC" gives " Operators : ABC", and an empty
                    // Text gives " Operators : ".
                    lcFilter = " Operators : " + cboOperator.Text;
                }
                // Each branch below follows the same pattern. It sets the history text in
                // lcOption, the numeric history code in intOption and the header in sRepHdr, then
                // calls the exporter and keeps its returned text in lcStr. The first matching
                // string comparison wins, and the comparison is case-sensitive.
                if (OptionType == "brPersonalAd2061")
                {
                    lcOption = "Personal Addon I - Audit Branch Master ";
                    intOption = 2061;
                    // The header is "<TITLE> FOR THE FINANCIAL YEAR  : <year>|<operator caption>
                    // Date From: <from> To: <to>". A pipe separates the title part from the
                    // operator and date part. The dates come from DisplayText, so the header shows
                    // them as formatted on screen.
                    sRepHdr = @"AUDIT BRANCH MASTER FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    // The exporter takes the grid and two name strings, then the header and the
                    // company's Telnofen value. Next come a pipe-separated column list with a
                    // colour list of the same length, the Excel version setting, 0 and null. Its
                    // string result is kept in lcStr and shown after the history call.
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditBranchMast", "AuditBranchMast", sRepHdr, CurrentCompany.Telnofen, "Str2|Str55", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1902")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Offline Order Entry";
                    intOption = 1902;
                    sRepHdr = @"AUDIT OFFLINE ORDER ENTRY FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditOffOrder", "AuditOffOrder", sRepHdr, CurrentCompany.Telnofen, "Str2|Str55", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1758")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Client Master";
                    intOption = 1758;
                    sRepHdr = @"AUDIT ACCOUNT EDIT DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditAcEdit", "AuditAcEdit", sRepHdr, CurrentCompany.Telnofen, "Str2|Str55", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brDalvezoRe2219")
                {
                    lcOption = "Personal Addon II - Dalvezo Receipt Request - Audit Receipt Request";
                    intOption = 2219;
                    sRepHdr = @"AUDIT RECEIPT REQUEST FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    // From this branch on, most exports pass CCLIENTNAME|CMACHINEIP as the column
                    // list instead of Str2|Str55, still paired with two colours.
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditRecReqa", "AuditRecReqa", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1862")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Segment Activation";
                    intOption = 1862;
                    sRepHdr = @"AUDIT SEGMENT ACTIVATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditSegAct", "AuditSegAct", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2617")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit HRT Block";
                    intOption = 2617;
                    sRepHdr = @"HRT BLOCK AUDIT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "HRTBlockAudit", "HRTBlockAudit", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2618")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit HRT Entry";
                    intOption = 2618;
                    sRepHdr = @"HRT ENTRY AUDIT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "HRTEntryAudit", "HRTEntryAudit", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1888")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Certificate Details";
                    intOption = 1888;
                    sRepHdr = @"AUDIT PHYSICAL CERTIFICATES FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditPhyCert", "AuditSegAct", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brauddemat1664")
                {
                    lcOption = "Audit User Changes - Audit Demat Entries - Edit Entry - Excel Click";
                    intOption = 1664;
                    sRepHdr = @"AUDIT DEMAT ENTRIES EDIT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditDematEdt", "AuditDematEdt", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1823")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Software Behaviour";
                    intOption = 1823;
                    sRepHdr = @"AUDIT SOFTWARE BEHAVIOUR FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditPhyCert", "AuditSegAct", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2435")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit MF Notional Details";
                    intOption = 2435;
                    sRepHdr = @"AUDIT MF NOTIONAL FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditMFNot", "AuditMFNot", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1785")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Front End Limit";
                    intOption = 1785;
                    sRepHdr = @"AUDIT FRONT END LIMIT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditFrontEnd", "AuditFrontEnd", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditJourn1659")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Journal Entries - Add Entries";
                    intOption = 1659;
                    sRepHdr = @"AUDIT JOURNAL ADD FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditJourAdd", "AuditJourAdd", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);

                }
                else if (OptionType == "brAuditJourn1661")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Journal Entries - Edit Entries";
                    intOption = 1661;
                    sRepHdr = @"AUDIT JOURNAL EDIT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditJourEdt", "AuditJourEdt", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditJourn1668")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Journal Entries - Delete Entries";
                    intOption = 1668;
                    sRepHdr = @"AUDIT JOURNAL DELETE FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditJourDel", "AuditJourDel", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1302")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Client Dp Accounts";
                    intOption = 1302;
                    sRepHdr = @"AUDIT CLIENT DP ACCOUNT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditClDpAc", "AuditClDpAc", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);

                }
                else if (OptionType == "brAuditCashB1714")
                {
                    // The option text here has a hyphen inside "Cash-Bank". The split near the end
                    // of the method still yields "MIS Report " as the first segment, because only
                    // the text before the first hyphen is used.
                    lcOption = "MIS Report - Audit User Changes - Audit Cash-Bank Entries - Add Entries";
                    intOption = 1714;
                    sRepHdr = @"AUDIT CASH-BANK ENTRIES ADD FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditCBAdd", "AuditCBAdd", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditCashB1716")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Cash-Bank Entries - Edit Entries";
                    intOption = 1716;
                    sRepHdr = @"AUDIT CASH-BANK ENTRIES EDIT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditCBEdt", "AuditCBEdt", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditCashB1729")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Cash-Bank Entries - Delete Entries";
                    intOption = 1729;
                    sRepHdr = @"AUDIT CASH-BANK ENTRIES DELETE FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditCBDLT", "AuditCBDLT", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2419" || OptionType == "brAuditUserC2420")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Cash Collateral Details";
                    intOption = OptionType == "brAuditUserC2419" ? 2419 : 2420;
                    // lcTitle defaults to "DEMAT" and only 2419 switches it to "CASH". For
                    // example, 2420 gives the option text "MIS Report - Audit User Changes - Audit
                    // DEMAT Collateral Details", the header "AUDIT DEMAT COLLATERAL FOR THE
                    // FINANCIAL YEAR ..." and code 2420.
                    string lcTitle = "DEMAT";
                    if (OptionType == "brAuditUserC2419") lcTitle = "CASH";
                    // This rebuilt text replaces the fixed option text assigned at the top of the
                    // branch, so the history entry names CASH or DEMAT to match the option type.
                    lcOption = "MIS Report - Audit User Changes - Audit " + lcTitle + " Collateral Details";
                    intOption = OptionType == "brAuditUserC2419" ? 2419 : 2420;
                    sRepHdr = @"AUDIT " + lcTitle + " COLLATERAL FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditCBDLT", "AuditCBDLT", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditBroke2534")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Brokerage Master Details - Jobbing Brokerage Master";
                    intOption = 2534;
                    sRepHdr = @"AUDIT JOBBING DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    // The brokerage master branches pass CBROKCODE|CMACHINEIP as the column list,
                    // paired with the same two colours.
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditJobb", "AuditJobb", sRepHdr, CurrentCompany.Telnofen, "CBROKCODE|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditBroke2597")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Brokerage Master Details - Delivery Brokerage Master";
                    intOption = 2597;
                    sRepHdr = @"AUDIT DELIVERY BROKERAGE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditDel", "AuditDel", sRepHdr, CurrentCompany.Telnofen, "CBROKCODE|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditBroke2598")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Brokerage Master Details - Terminal Brokerage Master";
                    intOption = 2598;
                    sRepHdr = @"AUDIT TERMINAL BROKERAGE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditTerm", "AuditTerm", sRepHdr, CurrentCompany.Telnofen, "CBROKCODE|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditBroke2595")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Brokerage Master Details - Jobbing Brokerage Device Master";
                    intOption = 2595;
                    sRepHdr = @"AUDIT JOBBING BROKERAGE DEVICE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditJobBrok", "AuditJobBrok", sRepHdr, CurrentCompany.Telnofen, "CBROKCODE|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditBroke2673")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Brokerage Master Details - Delivery Brokerage Device Master";
                    intOption = 2595;
                    sRepHdr = @"AUDIT DELIVERY BROKERAGE DEVICE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditDelBrok", "AuditDelBrok", sRepHdr, CurrentCompany.Telnofen, "CBROKCODE|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2492")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Client FATCA Details";
                    intOption = 2492;
                    sRepHdr = @"AUDIT CLIENT FATCA POA DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditFATCA", "AuditFATCA", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CMACHINEIP", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC595")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Transaction Changes";
                    intOption = 595;
                    sRepHdr = @"AUDIT TRANSACTION CHANGES DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    // This and the following branches pass three columns and three colours,
                    // CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE with Yellow|Cyan|Yellow. The two lists
                    // keep the same number of entries.
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditTran", "AuditState", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2600")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit State Details";
                    intOption = 2600;
                    // This is the only branch that exports more than one grid. ListGrid and
                    // ListsheetNames are class fields and get fresh lists on every export, so
                    // grids from an earlier call are not exported again. Grids and sheet names are
                    // added in step, so index 0 pairs the state lookup grid with "StateLookup" and
                    // index 1 pairs the stamp duty grid with "StateStampDuty".
                    ListGrid = new List<GridControl>();
                    ListsheetNames = new List<string>();
                    ListGrid.Add(grConAuditStateLookup);
                    ListsheetNames.Add("StateLookup");
                    ListGrid.Add(grConAuditStateStampDuty);
                    ListsheetNames.Add("StateStampDuty");
                    // grConAuditBranch itself is not exported in this branch, even though it is
                    // the grid checked for data at the top of the method.
                    sRepHdr = @"AUDIT STATE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    // The multi-grid exporter takes the grid list, one workbook name and the
                    // parallel sheet-name list. Empty strings are passed for the column and colour
                    // lists, and there is no trailing null argument as in the single-grid calls.
                    lcStr = ExportToExcel.ExportDataGrids(ListGrid,"AuditState", ListsheetNames, sRepHdr, CurrentCompany.Telnofen,"","", AppResources.XLVersion, 0);
                }
                else if (OptionType == "brAuditUserC2601")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Beneficiary Master";
                    intOption = 2601;
                    sRepHdr = @"AUDIT BENEFICIARY MASTER DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditTran", "AuditTranChange", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2603")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Opening Balance";
                    intOption = 2603;
                    sRepHdr = @"AUDIT OPENING BALANCE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditOpBal", "AuditOpBal", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2605")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Havala Details";
                    intOption = 2605;
                    sRepHdr = @"AUDIT HAVALA DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditHavala", "AuditHavala", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2602")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Lock Table";
                    intOption = 2602;
                    sRepHdr = @"AUDIT LOCK TABLE DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditLock", "AuditLock", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1773")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit User Record Modification";
                    intOption = 1773;
                    sRepHdr = @"AUDIT USER RECORD MODIFICATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditUserMod", "AuditUserMod", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC1791")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Logon Details";
                    intOption = 1791;
                    sRepHdr = @"AUDIT LOGON DETAILS FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditLogOnDtls", "AuditLogOnDtls", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2606")
                {
                    // The option text and code are assigned on one line. The header and the export
                    // names that follow are specific to the bill summary.
                    lcOption = "MIS Report - Audit User Changes - Audit Logon Details"; intOption = 1791;
                    sRepHdr = @"AUDIT BILL SUMMARY FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditBillSumm", "AuditBillSumm", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brAuditUserC2607")
                {
                    lcOption = "MIS Report - Audit User Changes - Audit Logon Details"; intOption = 1791;
                    sRepHdr = @"AUDIT _NO DELIVERY FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grConAuditBranch, "AuditNoDelv", "AuditNoDelv", sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE|CSCRIPNAME|COLDCLIENTCODE", "Yellow|Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                // A new service client is created for every export, so the completion handler is
                // attached once to that fresh instance. It does not pile up on a shared one. The
                // handler must be attached before the async call below so that the completion
                // event is not missed.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                // For example, "MIS Report - Audit User Changes - Audit Logon Details" becomes
                // "... - Audit Logon Details - Excel", and splitting on '-' gives "MIS Report " as
                // element 0. If no branch matched, lcHistory is " - Excel" and element 0 is a
                // single space. Split always returns at least one element, so index 0 is always
                // valid.
                var lcHistory = lcOption + " - Excel";
                var lcHistoryArr = lcHistory.Split('-');
                // The first hyphen segment, the full history text and the numeric code are sent
                // together. The call returns at once, and the result arrives later through
                // mOptionHistory_OptionHistoryCompleted.
                mOptionHistory.OptionHistoryAsync(Convert.ToString(lcHistoryArr[0]), lcHistory, intOption);
                // The exporter's returned text is shown only when it is not blank. A null, empty
                // or whitespace-only result ends the export without a message.
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    // chkAccount is passed as the third argument to MessageHelper.Show on both the
                    // success and no-data paths.
                    MessageHelper.Show(lcStr, "Export Done", chkAccount);
                }
                // The busy state is cleared only on this path. The no-data path below returns
                // without ever having set it.
                IsLoading = false;
                return true;
            }
            else
            {
                // Reached when the audit grid has no ItemsSource at all. The filter and header
                // fields are left untouched and no history entry is sent.
                MessageHelper.Show("Data does not exist to Export", "No Data", chkAccount);
                return false;
            }
        } // End ExcelClick
    }
}
