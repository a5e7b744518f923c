/*
 * Turns the filter controls into a single audit report request. RefreshClick clears the main grid
 * and checks, in order, the operator or account, voucher or date, and settlement inputs that apply
 * to the current OptionType; it returns with a message at the first invalid one. It then builds
 * the filter values, some of them as SQL fragments whose quoted values pass through EscapeSql.
 * Next it sets IsLoading, attaches the matching completion handler and starts at most one
 * asynchronous call chosen by OptionType. The reply later reaches FillAuditGrid, which clears
 * IsLoading.
 */
using AppControls;
using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Docking;
using FenraTo.MISReportProxy;
using AppControls.Helpers;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using TalteTra;
using DevExpress.Xpf.Printing;
using System.IO.IsolatedStorage;
using DevExpress.XtraReports.UI;
using System.Drawing.Printing;
using DevExpress.Xpf.Charts;
using DevExpress.XtraCharts;
using FenraTo.DayToDayProxy;
using DevExpress.XtraPrinting;
using FenraTo.MasterProxy;
using System.Windows.Forms;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.NavBar;
using Xceed.Wpf.Toolkit;
using Xceed.Wpf.Toolkit.Primitives;
using System.Reflection;
using Xceed.Wpf.Toolkit.Core.Utilities;

namespace FenraTo.AuditReport
{
    public partial class AuditBranchMaster : BaseControl
    {
        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal: D'Souza
        /// becomes D''Souza. A null value is returned as null.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        #region refresh
        /// <summary>
        /// Each validation failure shows a message focused on the offending control and returns
        /// before IsLoading is set, so no request is made. The flags go to the services as 0/1
        /// integers. lnIsAllOperator, lnEntireOperator and lnEntireVoucher start at 1; lnIsAccount,
        /// lnAccMaster, lnisvalid and lnCrTypeFilter start at 0.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // An empty string is an empty sequence, so the main grid shows no rows while the
                // request runs. The two state grids are not cleared here.
                grConAuditBranch.ItemsSource = string.Empty;
                int lnIsAccount = 0;
                int lnIsAllOperator = 1;
                int lnEntireOperator = 1;
                int lnisvalid = 0;
                int lnEntireVoucher = 1;
                int lnAccMaster = 0;
                int lnCrTypeFilter = 0;
                // Reset on every run so filters from an earlier selection do not reach the new
                // request. lcOperator, lcVoucherFrom and lcVoucherTo are not reset here.
                lcExchangeCode = "";
                lcBookTypeCode = "";
                lcExchangefilter = "";
                lcBooktypefilter = "";
                lcSettlementfilter = "";
                lnSettlementfrom = "";
                lnSettlementto = "";
                lcOperatorFilter = "";
                // Dates are parsed from the pickers' display text using the current culture. Text
                // that cannot be parsed throws into the outer catch, so nothing is requested.
                DateTime fdate = Convert.ToDateTime(ddpFromDate.DisplayText);
                DateTime Tdate = Convert.ToDateTime(ddpToDate.DisplayText);
                // For these option types the Operator and Account checkboxes combine. Both ticked
                // sets lnAccMaster to 1, which skips the selection checks below and leaves
                // lcOperatorFilter empty. Both clear is rejected. One ticked falls through to the
                // checks below. Other option types never set lnAccMaster, whatever the boxes show.
                if (OptionType == "brAuditUserC1758" || OptionType == "brAuditUserC1862" || OptionType == "brAuditUserC1888" || OptionType == "brAuditUserC1785" || OptionType == "brAuditUserC1302" || OptionType == "brAuditCashB1714"
                    || OptionType == "brAuditCashB1729" || OptionType == "brauddemat1664" || OptionType == "brAuditUserC595" || OptionType == "brauddemat1666" || OptionType == "brAuditUserC2419" ||
                    OptionType == "brAuditUserC2420" || OptionType == "brAuditUserC2492" || OptionType == "brAuditBroke2534" || OptionType == "brAuditBroke2597" || OptionType == "brAuditBroke2598"
                    || OptionType == "brAuditBroke2595" || OptionType == "brAuditUserC2600" || OptionType == "brAuditUserC2601" || OptionType == "brAuditUserC2435" || OptionType == "brAuditUserC2603"
                    || OptionType == "brAuditUserC2606" || OptionType == "brAuditUserC2617" || OptionType == "brAuditUserC2618" || OptionType == "brAuditBroke2673")
                {
                    if (chkAccount.IsChecked == true && chkOperator.IsChecked == true)
                    {
                        lnAccMaster = 1;
                    }
                    else if (chkAccount.IsChecked == false && chkOperator.IsChecked == false)
                    {
                        AppControls.MessageHelper.Show("Please Select either Operator / Account or select both", "Invalid Selection", chkAccount);
                        return;
                    }
                }
                // When the typed operator text differs from the combo's text, focus moves to the
                // combo, but the refresh continues with the combo's selected items.
                if (!string.IsNullOrWhiteSpace(txtoperatorname.Text))
                {
                    if (cboOperator.Text != txtoperatorname.Text)
                    {
                        cboOperator.Focus();
                    }
                }
                if (lnAccMaster == 0)
                {
                    // An unticked Operator box means specific operators: each selected item's
                    // trimmed COPERATOR is appended with a comma, and both all-operator flags drop
                    // to 0. This test comes before the account test, so with both boxes clear the
                    // operator path is taken.
                    if (chkOperator.IsChecked == false)
                    {
                        lnIsAllOperator = 0;
                        if (cboOperator.SelectedItems.Count > 0)
                        {
                            lnEntireOperator = 0;
                            lcOperator = "";
                            var arrOperator = cboOperator.SelectedItems;
                            for (int i = 0; i <= arrOperator.Count - 1; i++)
                            {
                                Model.tblOperatorSC Operatoritem;
                                Operatoritem = (Model.tblOperatorSC)arrOperator[i];
                                lcOperator = Operatoritem.COPERATOR.ToString().Trim();
                                lcOperatorFilter = lcOperatorFilter + lcOperator + ",";
                            }
                            // Drops the last character, the trailing comma, when the text is
                            // longer than two characters: operators A1 and B2 give "A1,B2," and
                            // then "A1,B2".
                            if (lcOperatorFilter.Length > 2) lcOperatorFilter = lcOperatorFilter.Substring(0, lcOperatorFilter.Length - 1);
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Please Select Operator Name for Retrive Data", "Operator Problem", cboOperator);
                            return;
                        }
                    }
                    else if (chkAccount.IsChecked == false)
                    {
                        // Reached when the Operator box is ticked and the Account box is not. The
                        // account code from leClient becomes the filter and lnIsAccount is set to
                        // 1; an empty code is rejected after the assignment.
                        lnIsAccount = 1;
                        lcOperatorFilter = leClient.Text;
                        if (string.IsNullOrWhiteSpace(leClient.Text))
                        {
                            AppControls.MessageHelper.Show("Please Select Account Code for Retrive Data", "Account Problem", leClient);
                            return;
                        }
                    }
                }
                // The journal add and update options and the cash-bank update option validate a
                // voucher range instead of the date range, so their picker dates are sent
                // unchecked. Every other option keeps lnEntireVoucher at 1.
                if (OptionType == "brAuditJourn1659" || OptionType == "brAuditJourn1661" || OptionType == "brAuditCashB1716")
                {
                    if (nchkEntireVoucher.IsChecked == false)
                    {
                        lnEntireVoucher = 0;
                        long lnVoucherFromNo, lnVoucherToNo;
                        if (string.IsNullOrWhiteSpace(ctxtVoucherFrom.Text) || string.IsNullOrWhiteSpace(ctxtVoucherTo.Text))
                        {
                            AppControls.MessageHelper.Show("Please Enter Voucher To & From for Retrive Data", "Voucher Problem", ctxtVoucherFrom);
                            return;
                        }
                        else if (long.TryParse(ctxtVoucherFrom.Text, out lnVoucherFromNo) && long.TryParse(ctxtVoucherTo.Text, out lnVoucherToNo) ? lnVoucherFromNo > lnVoucherToNo : string.Compare(ctxtVoucherFrom.Text, ctxtVoucherTo.Text) == 1)
                        {
                            AppControls.MessageHelper.Show("End Voucher Number cannot be Less then Start Voucher Number", "Voucher Problem", ctxtVoucherFrom);
                            return;
                        }
                        else
                        {
                            lcVoucherFrom = ctxtVoucherFrom.Text;
                            lcVoucherTo = ctxtVoucherTo.Text;
                        }
                    }
                    else
                    {
                        lnEntireVoucher = 1;
                    }
                    if (OptionType == "brAuditJourn1659")
                    {
                        // Only the journal add option sends a credit type filter. The combo's
                        // SelectedIndex is passed unchanged; every other option sends 0.
                        lnCrTypeFilter = ccboFilterCr.SelectedIndex;
                    }
                }
                else
                {
                    if (nchkEntireDate.IsChecked == false)
                    {
                        // TimeSpan.Days counts whole days, so equal dates give 0 and pass, while a
                        // To date one day before the From date gives -1 and is rejected.
                        if ((Tdate - fdate).Days < 0)
                        {
                            AppControls.MessageHelper.Show("From Date can not be greater than To Date", "Date Problem", ddpFromDate);
                            return;
                        }
                    }
                    else
                    {
                        // Entire date replaces both picker dates with the current company's start
                        // and end dates.
                        fdate = Convert.ToDateTime(CurrentCompany.Startdate);
                        Tdate = Convert.ToDateTime(CurrentCompany.Enddate);
                    }
                }
                // Only the two demat options and brAuditUserC595 read the exchange, book type and
                // settlement inputs. The book type comes from the selected item's GroupCode and
                // stays empty when nothing is selected.
                if (OptionType == "brauddemat1664" || OptionType == "brauddemat1666" || OptionType == "brAuditUserC595")
                {
                    lcExchangeCode = cboExchange.Text;
                    if (cboBooktype.SelectedItem != null) lcBookTypeCode = (cboBooktype.SelectedItem as Model.Booktype).GroupCode;
                    lnSettlementfrom = ntxtSettlemetnfrom.Text;
                    lnSettlementto = ntxtSettlementto.Text;
                    if (OptionType == "brauddemat1664" || OptionType == "brAuditUserC595")
                    {
                        if (nchkEntireExchange.IsChecked == false)
                        {
                            // Semicolons in the exchange text separate codes, and each code
                            // becomes an OR term: X1;X2 gives " and (tblAuditsauda.cExchcode='X1'
                            // Or tblAuditsauda.cExchcode='X2') ". Quotes are doubled before the
                            // split, so each code stays inside its own literal.
                            if (OptionType == "brAuditUserC595")
                                lcExchangefilter = " and (tblAuditsauda.cExchcode='" + EscapeSql(lcExchangeCode).Replace(";", "' Or tblAuditsauda.cExchcode='") + "') ";
                            else
                                lcExchangefilter = " and (tblAuditdematedt.cExchcode='" + EscapeSql(lcExchangeCode).Replace(";", "' Or tblAuditdematedt.cExchcode='") + "') ";
                        }
                        if (nchkEntireBooktype.IsChecked == false)
                        {
                            // Book type codes follow the same semicolon-to-OR rule.
                            // brAuditUserC595 filters tblAuditsauda and brauddemat1664 filters
                            // tblAuditdematedt.
                            if (OptionType == "brAuditUserC595")
                                lcBooktypefilter = " and (tblAuditsauda.cBooktypecode='" + EscapeSql(lcBookTypeCode).Replace(";", "' Or tblAuditsauda.cBooktypecode='") + "') ";
                            else
                                lcBooktypefilter = " and (tblAuditdematedt.cBooktypecode='" + EscapeSql(lcBookTypeCode).Replace(";", "' Or tblAuditdematedt.cBooktypecode='") + "') ";
                        }
                        // No settlement filter is built unless both numbers are present and above
                        // zero. Non-numeric text makes Convert.ToInt32 throw, and the outer catch
                        // logs it, so no request is sent.
                        if (string.IsNullOrWhiteSpace(ntxtSettlemetnfrom.Text) || string.IsNullOrWhiteSpace(ntxtSettlementto.Text) || Convert.ToInt32(ntxtSettlemetnfrom.Text) <= 0 || Convert.ToInt32(ntxtSettlementto.Text) <= 0)
                        {
                            lcSettlementfilter = "";
                        }
                        else
                        {
                            if (!string.IsNullOrWhiteSpace(ntxtSettlemetnfrom.Text) && !string.IsNullOrWhiteSpace(ntxtSettlementto.Text))
                            {
                                // Equal ends give an equality test; otherwise the range is
                                // inclusive: 5 and 9 give " and tblAuditdematedt.nVallan>=5 and
                                // tblAuditdematedt.nVallan<=9 ". The box text is inserted as
                                // typed.
                                if (ntxtSettlemetnfrom.Text == ntxtSettlementto.Text)
                                {
                                    if (OptionType == "brAuditUserC595")
                                        lcSettlementfilter = " and tblAuditsauda.nVallan= " + lnSettlementfrom + " ";
                                    else
                                        lcSettlementfilter = " and tblAuditdematedt.nVallan= " + lnSettlementfrom + " ";
                                }
                                else
                                {
                                    if (OptionType == "brAuditUserC595")
                                        lcSettlementfilter = " and tblAuditsauda.nVallan>=" + lnSettlementfrom + " and  tblAuditsauda.nVallan<=" + lnSettlementto + " ";
                                    else
                                        lcSettlementfilter = " and tblAuditdematedt.nVallan>=" + lnSettlementfrom + " and  tblAuditdematedt.nVallan<=" + lnSettlementto + " ";
                                }
                            }
                        }
                    }
                    else
                    {
                        // brauddemat1666 builds the same three filters, by the same rules, against
                        // tblauditdematdel.
                        if (nchkEntireExchange.IsChecked == false)
                        {
                            lcExchangefilter = " and (tblauditdematdel.cExchcode='" + EscapeSql(lcExchangeCode).Replace(";", "' Or tblauditdematdel.cExchcode='") + "') ";
                        }
                        if (nchkEntireBooktype.IsChecked == false)
                        {
                            lcBooktypefilter = " and (tblauditdematdel.cBooktypecode='" + EscapeSql(lcBookTypeCode).Replace(";", "' Or tblauditdematdel.cBooktypecode='") + "') ";
                        }
                        if (string.IsNullOrWhiteSpace(ntxtSettlemetnfrom.Text) || string.IsNullOrWhiteSpace(ntxtSettlementto.Text) || Convert.ToInt32(ntxtSettlemetnfrom.Text) <= 0 || Convert.ToInt32(ntxtSettlementto.Text) <= 0)
                        {
                            lcSettlementfilter = "";
                        }
                        else
                        {
                            if (!string.IsNullOrEmpty(ntxtSettlemetnfrom.Text) && !string.IsNullOrEmpty(ntxtSettlementto.Text))
                            {
                                if (ntxtSettlemetnfrom.Text == ntxtSettlementto.Text)
                                {
                                    lcSettlementfilter = " and tblauditdematdel.nVallan= " + lnSettlementfrom + " ";
                                }
                                else
                                {
                                    lcSettlementfilter = " and tblauditdematdel.nVallan>=" + lnSettlementfrom + " and  tblauditdematdel.nVallan<=" + lnSettlementto + " ";
                                }
                            }
                        }
                    }
                }

                // Set only after every check has passed; FillAuditGrid clears it when the reply is
                // handled.
                IsLoading = true;
                // A new MIS client is created on every refresh, even for the option types served
                // by mClient or loService, and it replaces the earlier field value.
                loWebSrv = ServiceFactory.CreateMISReportsClient();

                if (OptionType == "brPersonalAd2061")
                {
                    // brPersonalAd2061 uses the master service, and its client is also created on
                    // each refresh.
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.AuditBranchMasterCompleted += new EventHandler<MasterProxy.AuditBranchMasterCompletedEventArgs>(mClient_AuditBranchMasterCompleted);
                    mClient.AuditBranchMasterAsync(fdate, Tdate, lcOperatorFilter, lnIsAccount, "FillData");
                }
                else if (OptionType == "brAuditUserC1902")
                {
                    loWebSrv.getAuditOffOrderEntryCompleted += new EventHandler<getAuditOffOrderEntryCompletedEventArgs>(loWebSrv_getAuditOffOrderEntryCompleted);
                    // Sends lnIsAllOperator, which is 0 only when specific operators were chosen.
                    loWebSrv.getAuditOffOrderEntryAsync(fdate, Tdate, lcOperatorFilter, lnIsAllOperator, null);
                }
                else if (OptionType == "brAuditUserC1758")
                {
                    loWebSrv.getAuditClientMasterCompleted += new EventHandler<getAuditClientMasterCompletedEventArgs>(loWebSrv_getAuditClientMasterCompleted);
                    loWebSrv.getAuditClientMasterAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brDalvezoRe2219")
                {
                    loService = ServiceFactory.CreateDayToDayClient();
                    // The day-to-day request takes the operator list with quotes between items:
                    // A1,B2 becomes A1','B2, with no quotes added at the ends.
                    lcOperatorFilter = lcOperatorFilter.Replace(",", "','");
                    loService.AuditReceiptRequestCompleted += new EventHandler<DayToDayProxy.AuditReceiptRequestCompletedEventArgs>(loService_AuditReceiptRequestCompleted);
                    loService.AuditReceiptRequestAsync(fdate, Tdate, lcOperatorFilter, lnIsAccount, null);

                }
                else if (OptionType == "brAuditUserC1862")
                {
                    loWebSrv.getAuditSegActiveDtlsCompleted += new EventHandler<getAuditSegActiveDtlsCompletedEventArgs>(loWebSrv_getAuditSegActiveDtlsCompleted);
                    loWebSrv.getAuditSegActiveDtlsAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC2617" || OptionType == "brAuditUserC2618")
                {
                    loWebSrv.getHrtBlockAuditCompleted += new EventHandler<getHrtBlockAuditCompletedEventArgs>(loWebSrv_getHrtBlockAuditCompleted);
                    // Both options share one call and pass OptionType itself as an argument.
                    loWebSrv.getHrtBlockAuditAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, OptionType, null);
                }
                else if (OptionType == "brAuditUserC1888")
                {
                    loWebSrv.getAuditPhyCertificateCompleted += new EventHandler<getAuditPhyCertificateCompletedEventArgs>(loWebSrv_getAuditPhyCertificateCompleted);
                    loWebSrv.getAuditPhyCertificateAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC1823")
                {
                    loWebSrv.getAuditFirmBehaviourCompleted += new EventHandler<getAuditFirmBehaviourCompletedEventArgs>(loWebSrv_getAuditFirmBehaviourCompleted);
                    // This option sends lnEntireOperator where most options send lnIsAccount and
                    // lnAccMaster.
                    loWebSrv.getAuditFirmBehaviourAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, null);
                }
                else if (OptionType == "brAuditUserC2435")
                {
                    loWebSrv.getAuditMFNotionalCompleted += new EventHandler<getAuditMFNotionalCompletedEventArgs>(loWebSrv_getAuditMFNotionalCompleted);
                    loWebSrv.getAuditMFNotionalAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC1785")
                {
                    loWebSrv.getAuditFrontEndLimitCompleted += new EventHandler<getAuditFrontEndLimitCompletedEventArgs>(loWebSrv_getAuditFrontEndLimitCompleted);
                    loWebSrv.getAuditFrontEndLimitAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditJourn1659")
                {
                    loWebSrv.getAuditJournalCompleted += new EventHandler<getAuditJournalCompletedEventArgs>(loWebSrv_getAuditJournalCompleted);
                    // The three journal options share one call and differ only in the action code
                    // and name they pass: A/Add, U/Update and D/Delete. lnisvalid is 0 for each of
                    // them.
                    loWebSrv.getAuditJournalAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnEntireVoucher, lcVoucherFrom, lcVoucherTo, lnisvalid, lnCrTypeFilter, "A", "Add");
                }
                else if (OptionType == "brAuditJourn1661")
                {
                    loWebSrv.getAuditJournalCompleted += new EventHandler<getAuditJournalCompletedEventArgs>(loWebSrv_getAuditJournalCompleted);
                    loWebSrv.getAuditJournalAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnEntireVoucher, lcVoucherFrom, lcVoucherTo, lnisvalid, lnCrTypeFilter, "U", "Update");
                }
                else if (OptionType == "brAuditJourn1668")
                {
                    loWebSrv.getAuditJournalCompleted += new EventHandler<getAuditJournalCompletedEventArgs>(loWebSrv_getAuditJournalCompleted);
                    loWebSrv.getAuditJournalAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnEntireVoucher, lcVoucherFrom, lcVoucherTo, lnisvalid, lnCrTypeFilter, "D", "Delete");
                }
                else if (OptionType == "brAuditCashB1714")
                {
                    loWebSrv.getAuditCashBankCompleted += new EventHandler<getAuditCashBankCompletedEventArgs>(loWebSrv_getAuditCashBankCompleted);
                    // The cash-bank options follow the journal pattern but also send the account
                    // flags. Only brAuditCashB1716 validated the voucher range above.
                    loWebSrv.getAuditCashBankAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnAccMaster, lnIsAccount, lnEntireVoucher, lcVoucherFrom, lcVoucherTo, "A", "Add");
                }
                else if (OptionType == "brAuditCashB1716")
                {
                    loWebSrv.getAuditCashBankCompleted += new EventHandler<getAuditCashBankCompletedEventArgs>(loWebSrv_getAuditCashBankCompleted);
                    loWebSrv.getAuditCashBankAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnAccMaster, lnIsAccount, lnEntireVoucher, lcVoucherFrom, lcVoucherTo, "U", "Update");
                }
                else if (OptionType == "brAuditCashB1729")
                {
                    loWebSrv.getAuditCashBankCompleted += new EventHandler<getAuditCashBankCompletedEventArgs>(loWebSrv_getAuditCashBankCompleted);
                    loWebSrv.getAuditCashBankAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnAccMaster, lnIsAccount, lnEntireVoucher, lcVoucherFrom, lcVoucherTo, "D", "Delete");
                }
                else if (OptionType == "brAuditUserC1302")
                {
                    loWebSrv.getAuditClientDpAccountsCompleted += new EventHandler<getAuditClientDpAccountsCompletedEventArgs>(loWebSrv_getAuditClientDpAccountsCompleted);
                    loWebSrv.getAuditClientDpAccountsAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC2492")
                {
                    loWebSrv.getAuditFatcaDetailsCompleted += new EventHandler<getAuditFatcaDetailsCompletedEventArgs>(loWebSrv_getAuditFatcaDetailsCompleted);
                    loWebSrv.getAuditFatcaDetailsAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC1773")
                {
                    loWebSrv.getAuditUserModificationCompleted += new EventHandler<getAuditUserModificationCompletedEventArgs>(loWebSrv_getAuditUserModificationCompleted);
                    // Takes only the date range; no operator or account selection reaches this
                    // call.
                    loWebSrv.getAuditUserModificationAsync(fdate, Tdate, null);
                }
                else if (OptionType == "brAuditUserC1791")
                {
                    loWebSrv.getAuditUserLogonCompleted += new EventHandler<getAuditUserLogonCompletedEventArgs>(loWebSrv_getAuditUserLogonCompleted);
                    loWebSrv.getAuditUserLogonAsync(fdate, Tdate, lcOperatorFilter, null);
                }
                else if (OptionType == "brauddemat1664")
                {
                    loWebSrv.getAuditDematCompleted += new EventHandler<getAuditDematCompletedEventArgs>(loWebSrv_getAuditDematCompleted);
                    // Sends the three prebuilt SQL fragments, any of which is empty when its
                    // entire box is ticked or its inputs are missing.
                    loWebSrv.getAuditDematAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnAccMaster, lnIsAccount, lcExchangefilter, lcBooktypefilter, lcSettlementfilter, "U", "Update");
                }
                else if (OptionType == "brauddemat1666")
                {
                    loWebSrv.getAuditDematCompleted += new EventHandler<getAuditDematCompletedEventArgs>(loWebSrv_getAuditDematCompleted);
                    loWebSrv.getAuditDematAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnAccMaster, lnIsAccount, lcExchangefilter, lcBooktypefilter, lcSettlementfilter, "D", "Delete");
                }
                else if (OptionType == "brAuditUserC2419" || OptionType == "brAuditUserC2420")
                {
                    // lndetails is 1 for brAuditUserC2420 and 0 for brAuditUserC2419.
                    int lndetails = 0;
                    if (OptionType == "brAuditUserC2420")
                        lndetails = 1;
                    loWebSrv.getAuditCollateralDetailsCompleted += new EventHandler<getAuditCollateralDetailsCompletedEventArgs>(loWebSrv_getAuditCollateralDetailsCompleted);
                    loWebSrv.getAuditCollateralDetailsAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, lndetails, null);
                }
                else if (OptionType == "brAuditBroke2534" || OptionType == "brAuditBroke2595")
                {
                    loWebSrv.getAuditJobbingDtlsCompleted += new EventHandler<getAuditJobbingDtlsCompletedEventArgs>(loWebSrv_getAuditJobbingDtlsCompleted);
                    // Like the hold-block call, the jobbing and delivery calls pass OptionType
                    // itself as an argument.
                    loWebSrv.getAuditJobbingDtlsAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, OptionType, null);
                }
                else if (OptionType == "brAuditBroke2597" || OptionType == "brAuditBroke2673")
                {
                    loWebSrv.getAuditDeliveryDtlsCompleted += new EventHandler<getAuditDeliveryDtlsCompletedEventArgs>(loWebSrv_getAuditDeliveryDtlsCompleted);
                    loWebSrv.getAuditDeliveryDtlsAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, OptionType, null);
                }
                else if (OptionType == "brAuditUserC595")
                {
                    loWebSrv.getAuditTransactionChangesCompleted += new EventHandler<getAuditTransactionChangesCompletedEventArgs>(loWebSrv_getAuditTransactionChangesCompleted);
                    // Sends the tblAuditsauda filters built above with the update action code.
                    loWebSrv.getAuditTransactionChangesAsync(fdate, Tdate, lnEntireOperator, lcOperatorFilter, lnAccMaster, lnIsAccount, lcExchangefilter, lcBooktypefilter, lcSettlementfilter, "U", "Update");
                }
                else if (OptionType == "brAuditBroke2598")
                {
                    loWebSrv.getAuditTerminalBrokCompleted += new EventHandler<getAuditTerminalBrokCompletedEventArgs>(loWebSrv_getAuditTerminalBrokCompleted);
                    loWebSrv.getAuditTerminalBrokAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, null);
                }
                else if (OptionType == "brAuditUserC2600")
                {
                    loWebSrv.getAuditStateDetailsCompleted += new EventHandler<getAuditStateDetailsCompletedEventArgs>(loWebSrv_getAuditStateDetailsCompleted);
                    // The reply to this call is the one FillAuditGrid splits into the lookup and
                    // stamp duty grids.
                    loWebSrv.getAuditStateDetailsAsync(fdate, Tdate, lcOperatorFilter, null);
                }
                else if (OptionType == "brAuditUserC2601")
                {
                    loWebSrv.getAuditBenMasterCompleted += new EventHandler<getAuditBenMasterCompletedEventArgs>(loWebSrv_getAuditBenMasterCompleted);
                    loWebSrv.getAuditBenMasterAsync(fdate, Tdate, lcOperatorFilter, null);
                }
                else if (OptionType == "brAuditUserC2602")
                {
                    loWebSrv.getAuditLockTableCompleted += new EventHandler<getAuditLockTableCompletedEventArgs>(loWebSrv_getAuditLockTableCompleted);
                    loWebSrv.getAuditLockTableAsync(fdate, Tdate, lcOperatorFilter, null);
                }
                else if (OptionType == "brAuditUserC2603")
                {
                    loWebSrv.getAuditOpeningBalCompleted += new EventHandler<getAuditOpeningBalCompletedEventArgs>(loWebSrv_getAuditOpeningBalCompleted);
                    loWebSrv.getAuditOpeningBalAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC2605")
                {
                    loWebSrv.getAuditHavalaCompleted += new EventHandler<getAuditHavalaCompletedEventArgs>(loWebSrv_getAuditHavalaCompleted);
                    loWebSrv.getAuditHavalaAsync(fdate, Tdate, lcOperatorFilter, null);
                }
                else if (OptionType == "brAuditUserC2606")
                {
                    loWebSrv.getAuditBillSumCompleted += new EventHandler<getAuditBillSumCompletedEventArgs>(loWebSrv_getAuditBillSumCompleted);
                    loWebSrv.getAuditBillSumAsync(fdate, Tdate, lnIsAccount, lcOperatorFilter, lnAccMaster, null);
                }
                else if (OptionType == "brAuditUserC2607")
                {
                    loWebSrv.getAuditNoDeliveryCompleted += new EventHandler<getAuditNoDeliveryCompletedEventArgs>(loWebSrv_getAuditNoDeliveryCompleted);
                    loWebSrv.getAuditNoDeliveryAsync(fdate, Tdate, lcOperatorFilter, null);
                }
            }
            catch (Exception exp)
            {
                // Any exception here, parse failures included, is only written to the error log
                // under this method's name; no message is shown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
