/*
 * Builds SQL-style filter strings from the selected exchange and book-type rows and the
 * selection-criteria text, then sends them down one of three paths. Merged or "Digital File"
 * output gets one combined filter per table. Other output gets one clause per row and a report
 * preview for each. GetClientData chooses by cGoFor: "Report" validates the account range and
 * produces previews or a digital file request, while "UDS" and "SEARCH" end in FillData. A digital
 * file request runs asynchronously, and _MainReportProxy_ContdigitalclifilterCompleted saves the
 * zipped result that comes back.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Data;
using System.ServiceModel;
using System.ServiceModel.Description;
using System.Windows.Ink;
using System.Data.SqlClient;
using System.IO;
using LD;
using DevExpress.Xpf.Printing;
using System.Windows.Interop;
using System.Windows.Markup;
using AppControls;
using FenraTo.DraleVik;
using Model;
using DevExpress.XtraReports.UI;
using FenraTo.MainReportProxy;

namespace FenraTo
{
    public partial class ContractPrintout : AppControls.BaseControl
    {
        /// <summary>
        /// cGoFor defaults to "Report". Only that mode runs the account-range checks and generates
        /// previews, while "UDS" and "SEARCH" only build filters and hand them to FillData at the
        /// end.
        /// </summary>
        public void GetClientData(string cGoFor = "Report")
        {
            try
            {
                // Commits any cell edit in progress on the view before the selected rows are read
                // further down.
                vewCntrct.CommitEditing();

                // These are fields, reset on every call. The cash and future strings start as the
                // sentinel " And (", and later code compares against that exact text to tell
                // whether any clause was appended.
                _grdString = String.Empty;
                _grdCashString = String.Empty;
                _grdFutureString = String.Empty;

                _grdCashString += " And (";
                _grdFutureString += " And (";
                string _udsString = String.Empty;
                string _clientSString = String.Empty;
                // strUDS starts at "1" and becomes "5" only on the digital file path when "Include
                // B/F" is chosen. Because strClientBal stays "0", the expression at the merged
                // preview call converts 1 to true.
                string strUDS = "1";
                string strClientBal = "0";

                String Errmsg = "";
                int _cOrderBy = 1;
                // Each flag is a substring test on the combo's whole text, so several options can
                // be active at once.
                var i_SubBroker = cboSelectionCriteria.Text.Contains("Ignore Sub-Broker") ? 1 : 0;
                var i_ECnfrm = cboSelectionCriteria.Text.Contains("Ignore E-Confirm Flag") ? 1 : 0;

                // This test runs after the "Ignore" test, so if both phrases appear, i_ECnfrm ends
                // as 2.
                if (cboSelectionCriteria.Text.Contains("Only E-Confirm Flag"))
                    i_ECnfrm = 2;

                var i_Inst = cboSelectionCriteria.Text.Contains("Ignore Institution") ? 1 : 0;
                var i_Family = cboSelectionCriteria.Text.Contains("Ignore Family Group") ? 1 : 0;
                var cPrintBounce = cboSelectionCriteria.Text.Contains("Print Only Bounced Contracts") ? 1 : 0;
                var cPrintFailure = cboSelectionCriteria.Text.Contains("Print Only Failures") ? 1 : 0;
                var cNaming = (ccboContractNaming.SelectedItem as tblld).Str1;
                int cMergeReportStatus = chkMergedContract.IsChecked == true ? 1 : 0;
                int cQRClient = cboSelectionCriteria.Text.Contains("Only QR Code Clients") ? 1 : 0;
                int strGST = cboSelectionCriteria.Text.Contains("Exclude GST Clients") ? 1 : 0;
                // _cOrderBy stays 1 unless Str2 is non-blank. A non-numeric Str2 makes
                // Convert.ToInt32 throw, and the outer catch logs it.
                if (!string.IsNullOrWhiteSpace((cboOrdrBy.SelectedItem as tblld).Str2))
                {
                    _cOrderBy = Convert.ToInt32((cboOrdrBy.SelectedItem as tblld).Str2);
                }
                if (cGoFor == "Report")
               {
                    tcMainstring = string.Empty;

                    // Each item is formatted with "{0}" and rejoined with commas, so "A1,B2" comes
                    // back as "A1,B2" and spaces around items are kept.
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                        {
                            List<string> strOwnAcLst = txtUdsSelection.Text.Split(',').ToList();
                            List<string> strFormatOwnAcLst = strOwnAcLst.Select(x => string.Format("{0}", x)).ToList();
                            tcMainstring += string.Join(",", strFormatOwnAcLst);
                        }
                    }
                    else
                    {
                        // When the entire-account box is unchecked, both name fields must be
                        // filled while enabled. Both messages are gathered first, so the user sees
                        // them together before the method returns.
                        if (chkEntireAc.IsChecked == false)
                        {
                                if (string.IsNullOrWhiteSpace(txtFromName.Text) && txtFromName.IsEnabled == true)
                                Errmsg = "Account From Name cannot be Left Empty..." + Environment.NewLine;
                                if (string.IsNullOrWhiteSpace(txtToName.Text) && txtToName.IsEnabled == true)
                                Errmsg = Errmsg + "Account To Name cannot be Left Empty..." + Environment.NewLine;
                            if (String.IsNullOrWhiteSpace(Errmsg))
                            { }
                            else if (Errmsg != string.Empty)
                            {
                                MessageHelper.Show(Errmsg);
                                return;
                            }
                        }

                        // The code range is checked only when the name check passed, so Errmsg is
                        // empty on entry and is assigned rather than appended for the first
                        // message.
                        if (chkAlphSlctn.IsChecked == false)
                        {
                            if (string.IsNullOrWhiteSpace(txtFrom.Text) && txtFrom.IsEnabled == true)
                                Errmsg = "Account From Code cannot be Left Empty..." + Environment.NewLine;
                            if (string.IsNullOrWhiteSpace(txtTo.Text) && txtTo.IsEnabled == true)
                                Errmsg = Errmsg + "Account To Code cannot be Left Empty..." + Environment.NewLine;
                            if (String.IsNullOrWhiteSpace(Errmsg))
                            { }
                            else if (Errmsg != string.Empty)
                            {
                                MessageHelper.Show(Errmsg);
                                return;
                            }
                        }
                    }
                }
                // The grid source must be a List<getSettlementMaster>; null means no settlement
                // rows have been loaded.
                var CurrentData = (List<getSettlementMaster>)grdCntrctDtls.ItemsSource;


                if (CurrentData == null)
                {
                    MessageHelper.Show("Exchang / BookType / Settlement not Selected");
                    return;
                }

                // Only ticked rows are kept, sorted by segment, so "C" rows come before "D" rows.
                var dt = CurrentData.Where(Temp => Temp.NSelect == true).OrderBy(x => x.SEGMENTPERMITTED).ToList();
                wndEmailStatus.grConEmailStatus.ItemsSource = null;
                DupExchStatus = new List<DuplexExchangeStatus>();
                DupStatus = new List<Model.DuplexStatus>();

                var dtcount = dt.Count();
                Double _fNumber = 0, _tNumber = 0;

                // An empty selection is not reported here. _grdCashString stays at its sentinel,
                // so the message is shown and the method returns at the fallback check further
                // down.
                if (dtcount == 0)
                {
                    Errmsg = Errmsg + "No Exchange BookType Selected" + Environment.NewLine;
                }
                else
                {
                    // Merged contracts and digital file output share one set of combined filters,
                    // while all other output goes to the per-row loop in the else branch.
                    if (chkMergedContract.IsChecked == true || (ccboSendOutput.SelectedItem as tblld).Str1 == "Digital File")
                    {
                        // Each filter starts with " And ((". The first clause is appended
                        // directly, each later one is preceded by " Or (", and a final ")" closes
                        // the group. Two cash rows give " And ((SAUDA.EXCHCODE = 'E1' And
                        // SAUDA.EGROUP = 'G1' And SAUDA.VALLAN = 101) Or (SAUDA.EXCHCODE = 'E2'
                        // ...))".
                        string _grdCashCSV = " And ((";
                        string _grdFutureCSV = " And ((";
                        string _csvExchange = String.Empty;
                        string _grdSettle = " And ((";
                        string _grdLedger = " And ((";
                        string _grdDigitalReports = " And ((";
                        string _grdHoldingSauda = " And ((";
                        string _grdBillCharges = " And ((";
                        for (int i = 0; i < dtcount; i++)
                        {
                            // Segment "C" goes to SAUDA and "D" to FOSAUDA. A row with any other
                            // segment adds to neither, but it still contributes to the ledger,
                            // settle and other filters below.
                            if (dt[i].SEGMENTPERMITTED.ToString().Trim() == "C")
                            {
                                OraTableName = "SAUDA";
                                if (_grdCashCSV != " And ((")
                                {
                                    _grdCashCSV += " Or (";
                                }
                                _grdCashCSV += OraTableName + ".EXCHCODE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".EGROUP = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN + ")";
                            }
                            else if (dt[i].SEGMENTPERMITTED.ToString().Trim() == "D")
                            {
                                OraTableName = "FOSAUDA";
                                if (_grdFutureCSV != " And ((")
                                {
                                    _grdFutureCSV += " Or (";
                                }
                                _grdFutureCSV += OraTableName + ".EXCHCODE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".EGROUP = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN + ")";
                            }

                            // Every selected row adds a clause to each of these filters whatever
                            // its segment. The column names differ per table, for example EXCHANGE
                            // and BOOKTYPE for LEDGER, and CEXCHANGE, CBOOKTYPECODE and NVALLAN
                            // for TBLDIGITALREPORTS.
                            OraTableName = "LEDGER";
                            if (_grdLedger != " And ((")
                            {
                                _grdLedger += " Or (";
                            }
                            _grdLedger += OraTableName + ".EXCHANGE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".BOOKTYPE = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN + ")";

                            OraTableName = "SETTLE";
                            if (_grdSettle != " And ((")
                            {
                                _grdSettle += " Or (";
                            }
                            _grdSettle += OraTableName + ".EXCHCODE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".GROUPCODE = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN + ")";

                            OraTableName = "TBLDIGITALREPORTS";
                                if (_grdDigitalReports != " And ((")
                                {
                                    _grdDigitalReports += " Or (";
                                }
                                _grdDigitalReports += OraTableName + ".CEXCHANGE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".CBOOKTYPECODE = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".NVALLAN = " + dt[i].VALLAN + ")";

                            OraTableName = "CONTRACT";
                                if (_grdHoldingSauda != " And ((")
                                {
                                    _grdHoldingSauda += " Or (";
                                }
                                _grdHoldingSauda += OraTableName + ".EXCHANGE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".EGROUP = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN + ")";

                            OraTableName = "BILLCHARGES";
                                if (_grdBillCharges != " And ((")
                                {
                                    _grdBillCharges += " Or (";
                                }
                                _grdBillCharges += OraTableName + ".EXCHCODE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".EGROUP = '" + dt[i].GROUPCODE + "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN + ")";

                            OraTableName = "TBLDIGITALSIGNEDREPORTS";
                            // lcFamilyFilter is a field that this method appends to without
                            // assigning it first, so its prefix is whatever value it holds on
                            // entry.
                            if (lcFamilyFilter != " And ((")
                            {
                                lcFamilyFilter += " Or (";
                            }
                            lcFamilyFilter += OraTableName + ".CEXCHCODE = '" + dt[i].EXCHCODE + "' And " + OraTableName + ".CBOOKTYPECODE= '" + dt[i].GROUPCODE + "' And " + OraTableName + ".NVALLAN = " + dt[i].VALLAN + ")";

                            // Codes are collected with a trailing comma and duplicates kept, so
                            // two rows on E1 and one on E2 give "E1,E1,E2,".
                            _csvExchange += dt[i].EXCHCODE + ",";
                        }

                        // A filter still at its sentinel becomes empty, so it adds no condition.
                        // Otherwise the outer parenthesis is closed.
                        if (_grdSettle == " And ((")
                            _grdSettle = "";
                        else
                            _grdSettle += ")";

                        if (_grdLedger == " And ((")
                            _grdLedger = "";
                        else
                            _grdLedger += ")";

                        if (_grdCashCSV == " And ((")
                            _grdCashCSV = "";
                        else
                            _grdCashCSV += ")";

                        // _udsString and _clientSString keep copies of the digital-reports and
                        // holding filters for FillData at the end.
                        if (_grdDigitalReports == " And ((")
                        {
                            _grdDigitalReports = "";
                            _udsString = _grdDigitalReports;
                        }
                        else
                        {
                            _grdDigitalReports += ")";
                            _udsString = _grdDigitalReports;
                        }

                        if (_grdHoldingSauda == " And ((")
                        {
                            _grdHoldingSauda = "";
                            _clientSString = _grdHoldingSauda;
                        }
                        else
                        {
                            _grdHoldingSauda += ")";
                            _clientSString = _grdHoldingSauda;
                        }

                        if (_grdBillCharges == " And ((")
                            _grdBillCharges = "";
                        else
                            _grdBillCharges += ")";

                        if (_grdFutureCSV == " And ((")
                            _grdFutureCSV = "";
                        else
                            _grdFutureCSV += ")";

                        // Removes the trailing comma, so "E1,E2," becomes "E1,E2". At least one
                        // comma exists because this branch runs only when rows are selected.
                        _csvExchange = _csvExchange.Trim().Substring(0, _csvExchange.ToString().Trim().Length - 1);
                        lcCALTATRAExchange = _csvExchange;
                        int iFBS = 1;
                        _fNumber = 0;
                        _tNumber = 0;
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(txtCntctFrom.EditValue)) && !string.IsNullOrWhiteSpace(Convert.ToString(txtCntctTo.EditValue)) && Convert.ToString(txtCntctFrom.EditValue) != "0" && Convert.ToString(txtCntctTo.EditValue) != "0")
                        {
                            iFBS = 0;
                            _fNumber = Convert.ToDouble(Convert.ToString(txtCntctFrom.EditValue));
                            _tNumber = Convert.ToDouble(Convert.ToString(txtCntctTo.EditValue));
                        }

                        // The merged preview runs only for reports that are not digital files.
                        // Choosing bounced-only or failures-only output drops the digital-reports
                        // condition from the call.
                        if (cGoFor == "Report" && (ccboSendOutput.SelectedItem as tblld).Str1 != "Digital File")
                        {
                            if (cPrintBounce == 1 || cPrintFailure == 1)
                                _grdDigitalReports = "";

                            // The transaction date is parsed from the display text as dd/MM/yyyy
                            // under en-GB, so display text in any other shape throws.
                            GenerateMergedReportPreview(_grdCashCSV, _grdFutureCSV, _grdSettle, _grdLedger, _grdDigitalReports, _grdHoldingSauda, _grdBillCharges, tcMainstring, _csvExchange,
                                                        DateTime.ParseExact(dtpTranDate.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")), cPrintBounce, cPrintFailure, System.Convert.ToInt16(strUDS), Convert.ToBoolean((strClientBal != "1" ? 1 : 0)),
                                                        "", Errmsg, _cOrderBy, i_SubBroker, i_ECnfrm, i_Family, "", i_Inst, iFBS, _fNumber, _tNumber, strGST, cQRClient, cGoFor);
                        }
                        // Both strings still hold " And (" here, which is not whitespace, so they
                        // are always replaced with the combined filter plus a space. An empty CSV
                        // therefore leaves " ", which never matches the sentinel tested further
                        // down.
                        if (!string.IsNullOrWhiteSpace(_grdCashString))
                            _grdCashString = _grdCashCSV + " ";
                        if (!string.IsNullOrWhiteSpace(_grdFutureString))
                            _grdFutureString = _grdFutureCSV + " ";

                        string _datFileCondition = string.Empty;
                        if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Digital File")
                        {
                            if (cGoFor != "UDS") 
                            {
                                // Each later condition overwrites the earlier one, so a UDS list
                                // wins over a name range, which wins over a code range. Single
                                // quotes are doubled, and "A,B" becomes "in ('A','B')".
                                if (!string.IsNullOrWhiteSpace(txtFrom.Text) && !string.IsNullOrWhiteSpace(txtTo.Text))
                                    _datFileCondition = " and Ldfibs.Oowncode >= '" + txtFrom.Text.Replace("'", "''") + "' and Ldfibs.Oowncode <= '" + txtTo.Text.Replace("'", "''") + "' ";

                                if (!string.IsNullOrWhiteSpace(txtFromName.Text) && !string.IsNullOrWhiteSpace(txtToName.Text))
                                    _datFileCondition = " and Ldfibs.Fibsacct >= '" + txtFromName.Text.Replace("'", "''") + "' and Ldfibs.Fibsacct <= '" + txtToName.Text.Replace("'", "''") + "' ";
                                
                                if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                                    _datFileCondition = " and Ldfibs.Fibsacct in ('" + txtUdsSelection.Text.Replace("'", "''").Replace(",", "','") + "') ";
                            }
                            else { tcMainstring = string.Empty; }

                            // lcCALTATRAExchange is the whole comma list, so it equals "NCDX" or
                            // "NMCE" only when exactly one selected row carries that exchange.
                            // Those cases turn merging off.
                            if (lcCALTATRAExchange.Trim().ToUpper() == "NCDX" || lcCALTATRAExchange.Trim().ToUpper() == "NMCE" || (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" && cboSelectionCriteria.Text.Contains("BradeLin Format")))
                                cMergeReportStatus = 0;

                            if (cboSelectionCriteria.Text.Contains("Include B/F"))
                                strUDS = "5";

                            int i_BFCBS;
                            // The segment combo's index is passed as i_BFCBS, so it depends on the
                            // order of the combo's items.
                            i_BFCBS = ccboSegment.SelectedIndex;
                            // IsLoading stays true until the completed handler clears it. A fresh
                            // proxy is created per request, and the handler is attached to that
                            // instance only.
                            IsLoading = true;
                            _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                            _MainReportProxy.ContdigitalclifilterCompleted += _MainReportProxy_ContdigitalclifilterCompleted;
                                _MainReportProxy.ContdigitalclifilterAsync(dtpTranDate.DateTime, System.Convert.ToInt16(strUDS), 0, tcMainstring, _datFileCondition, cNaming, cPrintBounce, cPrintFailure, _grdCashCSV, _grdFutureCSV, i_ECnfrm, i_Family, cMergeReportStatus, iFBS, _fNumber, _tNumber, _grdHoldingSauda, i_SubBroker, ctxtFileName.Text, i_Inst, i_BFCBS, null);
                        }

                    }
                    else
                    {

                        for (int i = 0; i < dtcount; i++)
                        {
                            // Here the group code, not the segment, picks the table. FU, YF, YA
                            // and FB go to FOSAUDA and every other code to SAUDA, and each clause
                            // also excludes SAUDATYPE 'B/'.
                            if (dt[i].GROUPCODE.ToString().Trim() != "FU" && dt[i].GROUPCODE.ToString().Trim() != "YF" && dt[i].GROUPCODE.ToString().Trim() != "YA" && dt[i].GROUPCODE.ToString().Trim() != "FB")
                            {
                                OraTableName = "SAUDA";
                                // OptionName is a field, so after the loop it holds the value for
                                // the last row processed.
                                OptionName = dt[i].SEGMENTPERMITTED.ToString().Trim() == "C" ? "Cash" : "Derivative";
                                if (_grdCashString != " And (")
                                {
                                    _grdCashString += " Or ";
                                }
                                _grdCashString += "(" + OraTableName + ".EXCHCODE = '" + dt[i].EXCHCODE;
                                _grdCashString += "' And " + OraTableName + ".EGROUP = '" + dt[i].GROUPCODE;
                                _grdCashString += "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN;
                                _grdCashString = _grdCashString + " And " + OraTableName + ".SAUDATYPE != 'B/')";

                                // In Report mode, when ContractNoFilter returns false the loop
                                // stops at that row, so the filters cover only the rows reached so
                                // far.
                                if (cGoFor == "Report" && ContractNoFilter(dtcount) == true)
                                {
                                    // With chkMutualFundContract checked, only the first
                                    // non-future row gets a preview, because the loop breaks right
                                    // after it.
                                    if (chkMutualFundContract.IsChecked == true && (ccboSendOutput).Text == "PDF")
                                    {
                                        // ToShortDateString formats with the current culture, so
                                        // the date string passed depends on machine settings even
                                        // though parsing used en-GB.
                                        GenerateReportPreview(dt[i].EXCHCODE, dt[i].GROUPNAME, dt[i].GROUPCODE, dt[i].VALLAN.ToString(), tcMainstring, DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).ToShortDateString(), (cboSelectionCriteria.Text.Contains("Print Only Bounced Contracts") ? "1" : "0"), (cboSelectionCriteria.Text.Contains("Print Only Failures") ? "1" : "0"), strUDS, strClientBal, dt[i].OPERATION, Errmsg, _cOrderBy, i_SubBroker, i_ECnfrm, i_Family, dt[i].WAPOPERATION, cGoFor);
                                        break;
                                    }

                                    if (chkMutualFundContract.IsChecked == true)
                                    {
                                        GenerateReportPreview(dt[i].EXCHCODE, dt[i].GROUPNAME, dt[i].GROUPCODE, dt[i].VALLAN.ToString(), tcMainstring, DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).ToShortDateString(), (cboSelectionCriteria.Text.Contains("Print Only Bounced Contracts") ? "1" : "0"), (cboSelectionCriteria.Text.Contains("Print Only Failures") ? "1" : "0"), strUDS, strClientBal, dt[i].OPERATION, Errmsg, _cOrderBy, i_SubBroker, i_ECnfrm, i_Family, dt[i].WAPOPERATION, cGoFor);
                                        break;
                                    }
                                    GenerateReportPreview(dt[i].EXCHCODE, dt[i].GROUPNAME, dt[i].GROUPCODE, dt[i].VALLAN.ToString(), tcMainstring, DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).ToShortDateString(), (cboSelectionCriteria.Text.Contains("Print Only Bounced Contracts") ? "1" : "0"), (cboSelectionCriteria.Text.Contains("Print Only Failures") ? "1" : "0"), strUDS, strClientBal, dt[i].OPERATION, Errmsg, _cOrderBy, i_SubBroker, i_ECnfrm, i_Family, dt[i].WAPOPERATION, cGoFor);
                                }
                                else if (cGoFor == "Report")
                                {
                                    break;
                                }
                            }
                            else
                            {
                                OraTableName = "FOSAUDA";
                                OptionName = dt[i].SEGMENTPERMITTED.ToString().Trim() == "C" ? "Cash" : "Derivative";
                                if (_grdFutureString != " And (")
                                {
                                    _grdFutureString += " Or ";
                                }
                                _grdFutureString += "(" + OraTableName + ".EXCHCODE = '" + dt[i].EXCHCODE;
                                _grdFutureString += "' And " + OraTableName + ".EGROUP = '" + dt[i].GROUPCODE;
                                _grdFutureString += "' And " + OraTableName + ".VALLAN = " + dt[i].VALLAN;
                                _grdFutureString = _grdFutureString + " And " + OraTableName + ".SAUDATYPE != 'B/')";

                                // Future rows produce a preview per row without the mutual fund
                                // break, so the loop continues past them.
                                if (cGoFor == "Report" && ContractNoFilter(dtcount) == true)
                                    GenerateReportPreview(dt[i].EXCHCODE, dt[i].GROUPNAME, dt[i].GROUPCODE, dt[i].VALLAN.ToString(), tcMainstring, DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).ToShortDateString(), (cboSelectionCriteria.Text.Contains("Print Only Bounced Contracts") ? "1" : "0"), (cboSelectionCriteria.Text.Contains("Print Only Failures") ? "1" : "0"), strUDS, strClientBal, dt[i].OPERATION, Errmsg, _cOrderBy, i_SubBroker, i_ECnfrm, i_Family, dt[i].WAPOPERATION, cGoFor);
                                else if (cGoFor == "Report")
                                {
                                    break;
                                }
                            }
                        }
                    }

                    // The cash string keeps its sentinel only in the per-row path when no cash
                    // clause was added. It then falls back to tcMainstring, and any pending
                    // Errmsg, such as an empty selection, is shown and ends the method.
                    if (_grdCashString == " And (")
                    {
                        _grdCashString = String.Empty + tcMainstring;
                        if (Errmsg != string.Empty)
                        {
                            MessageHelper.Show(Errmsg);
                            return;
                        }
                    }
                    else
                    {
                    }

                    // Closes the outer parenthesis of the per-row filter. " And ((SAUDA... !=
                    // 'B/')" ends in "')", so one ")" is added. The merged form ends in ") ",
                    // whose last character is a space, so nothing is added.
                    if (_grdCashString.Length > 2)
                        if (_grdCashString.Substring(_grdCashString.Length - 2) != "))")
                            _grdCashString += _grdCashString.Substring(_grdCashString.Length - 1) == ")" ? ")" : "";

                    if (_grdFutureString == " And (")
                    {
                        _grdFutureString = String.Empty + tcMainstring;

                        if (Errmsg != string.Empty)
                        {
                            MessageHelper.Show(Errmsg);
                            return;
                        }
                    }
                    else
                    {
                    }


                    // _grdString is still empty at this point because it is only assigned in these
                    // lines, so the else branch runs.
                    if (_grdString == " And (")
                    {
                        _grdString = String.Empty + tcMainstring;

                        if (Errmsg != string.Empty)
                        {
                            MessageHelper.Show(Errmsg);
                            return;
                        }
                    }
                    else
                    {
                        _grdString = _grdString + " " + tcMainstring;
                    }

                    // A blank future filter, such as the merged " " when no "D" row was selected,
                    // is copied from the cash filter with the table prefix renamed, so
                    // "SAUDA.EXCHCODE" becomes "FOSAUDA.EXCHCODE".
                    if (_grdFutureString.Trim() == string.Empty)
                    {
                        _grdFutureString = _grdCashString.Replace("SAUDA.", "FOSAUDA.");
                    }
                    // Whichever branch ran above, _grdString ends as a space followed by
                    // tcMainstring.
                    _grdString = " " + tcMainstring;
                    // Outside the merged path, _udsString and _clientSString are still empty when
                    // FillData receives them.
                    if ((cGoFor == "UDS" || cGoFor == "SEARCH")
                        && ContractNoFilter(dtcount) == true) 
                             FillData(_grdCashString, _grdFutureString, cGoFor, _udsString, _clientSString);
                }
            }
            catch (Exception ex)
            {
                // Turns the loading panel off so a failure does not leave the UDS grid showing it,
                // then logs the error.
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Digital File Report Status
        void _MainReportProxy_ContdigitalclifilterCompleted(object sender, ContdigitalclifilterCompletedEventArgs e)
        {
            // IsLoading is cleared before the error check, so the flag resets whether or not the
            // request succeeded.
            IsLoading = false;
            // Continues only when DeCompressor.ErrorHandle returns true for e.Error; otherwise
            // nothing is saved.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                byte[] myResults = e.Result.ZipStream;
                // The zip bytes are already in memory, and the message appears before the save
                // dialog opens.
                var vResult = MessageHelper.Show("Dat File Generated Sucessfully. Click OK to Save Files.", "Dat File Completed", MsgBoxBtnType.OK);
                try
                {
                    SaveFileDialog saveDialog1 = new SaveFileDialog();
                    saveDialog1.DefaultExt = "*.zip";
                    saveDialog1.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                    // The server-supplied zip name becomes the suggested file name.
                    saveDialog1.DefaultFileName = e.Result.ZipName;
                    saveDialog1.FilterIndex = 1;

                    if (saveDialog1.ShowDialog() == true)
                    {
                        // The bytes are written to the stream the dialog opens, and Close ends
                        // both the writer and that stream.
                        BinaryWriter writer = new BinaryWriter(saveDialog1.OpenFile());
                        writer.Write(myResults);
                        writer.Close();
                        var vResult1 = MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.OkCancel);
                        // Choosing OK on the second message passes the saved path to
                        // DeCompressor.UnZipFileOpen.
                        if (vResult1 == ErrorWindow.Result.OK)
                            DeCompressor.UnZipFileOpen(saveDialog1.FileName);
                    }
                }
                catch (Exception ex)
                {
                    // Save errors are shown to the user instead of being written to the error log.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }
        #endregion
    }
}
