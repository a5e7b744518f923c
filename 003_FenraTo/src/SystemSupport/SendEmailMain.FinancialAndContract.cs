/*
 * Builds SQL filter fragments from the chosen exchanges and clients, and runs two asynchronous
 * report jobs: financial statements and daily contract notes. getFinStatmnt fills the shared
 * filter objects and requests a report name. Its completion handler unpacks the email log rows,
 * starts ledger PDF generation and waits for FinStatmnt to raise PDFCompleted, which then prepares
 * the email body or sends by FTP. DailyContract turns the options chosen in cmbContractctn into
 * numeric flags, builds one filter per table with PrepareExchangeOption and calls
 * MergedContractAsync; its handler loads the client grid and starts PDF generation. Each
 * asynchronous call subscribes a handler just before it starts, and the handler unsubscribes
 * itself when it runs.
 */
using AppControls;
using DevExpress.Xpf.Data;
using TalteTra;
using Model;
using FenraTo.ReportDataProxy;
using Serialization;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows;
using System.Windows.Controls;
using _ReportDataProxy = FenraTo.ReportDataProxy;
using _MainReportProxy = FenraTo.MainReportProxy;

namespace FenraTo.SystemSupport
{
    public partial class SendEmailMain
    {
        private string PrepareExchangeOption(string _Alias, string exch)
        {
            // strInnerQuery is a shared field that is appended to below, so it is cleared first;
            // without this, a filter from an earlier alias would leak into this one.
            strInnerQuery = string.Empty;
            string exchanges = lstStlemntMstrpass.Select(p => p.EXCHGRPVal).ToString();
            // exch is a ';'-separated list of entries, for example "X-C-1;Y-FU-2"; each entry is
            // split on '-' and its parts 0, 1 and 2 fill the exchange, group and Vallan slots of
            // one bracketed condition.
            _Exchanges = exch.Split(';');
            string val;
            string[] selectExh;
            if (_Exchanges.Length > 0)
            {
                foreach (var d in _Exchanges)
                {
                    val = d;
                    selectExh = val.Split('-');
                    // Entries with no '-' are skipped and add no condition.
                    if (selectExh.Length > 1)
                    {
                        // The alias picks both the column names and which groups are kept. Each
                        // kept entry adds one bracketed condition ending in "or". Example: alias
                        // SAUDA with "X-C-1;Y-FU-2" keeps only the first entry, because FU is
                        // excluded here.
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            // The cash-side aliases (SAUDA, DBILL, CBILL) drop the groups FU, YE,
                            // YF and FB; the F&O aliases below keep only those four.
                            if (selectExh[1].Trim().ToUpperInvariant() != "FU" &&
                                selectExh[1].Trim().ToUpperInvariant() != "YE" && selectExh[1].Trim().ToUpperInvariant() != "YF" && selectExh[1].Trim().ToUpperInvariant() != "FB")
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "DBILL" || _Alias.ToUpperInvariant() == "CBILL")
                        {
                            if (selectExh[1].Trim().ToUpperInvariant() != "FU" &&
                                selectExh[1].Trim().ToUpperInvariant() != "YE" && selectExh[1].Trim().ToUpperInvariant() != "YF" && selectExh[1].Trim().ToUpperInvariant() != "FB")
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "FODBILL" || _Alias.ToUpperInvariant() == "FOCBILL")
                        {
                            // The reverse of the SAUDA test: only FU, YE, YF and FB entries are
                            // kept for the F&O bill tables.
                            if (selectExh[1].Trim().ToUpperInvariant() == "FU" ||
                                selectExh[1].Trim().ToUpperInvariant() == "YE" || selectExh[1].Trim().ToUpperInvariant() == "YF" || selectExh[1].Trim().ToUpperInvariant() == "FB")
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "BILLSUM")
                        {
                            // BILLSUM uses a different exclusion set: YF, YE, YC and YA.
                            if (selectExh[1].Trim().ToUpperInvariant() != "YF" & selectExh[1].Trim().ToUpperInvariant() != "YE" &
                                selectExh[1].Trim().ToUpperInvariant() != "YC" & selectExh[1].Trim().ToUpperInvariant() != "YA")
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "FOSAUDA")
                        {
                            if (selectExh[1].Trim().ToUpperInvariant() == "FU" ||
                                selectExh[1].Trim().ToUpperInvariant() == "YE" || selectExh[1].Trim().ToUpperInvariant() == "YF" || selectExh[1].Trim().ToUpperInvariant() == "FB")
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "SETTLE")
                        {
                            // SETTLE keeps every group, but its group column is GroupCode rather
                            // than Egroup.
                            strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.GroupCode = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "TBLDIGITALREPORTS")
                        {
                            // This table uses its own column names for exchange, book type and
                            // Vallan, and keeps every entry.
                            strInnerQuery = strInnerQuery + string.Format(" ( {0}.CEXCHANGE = '{1}' and {2}.CBOOKTYPECODE = '{3}' and {4}.NVALLAN = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "CONTRACT")
                        {
                            strInnerQuery = strInnerQuery + string.Format(" ( {0}.EXCHANGE = '{1}' and {2}.EGROUP = '{3}' and {4}.VALLAN = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else if (_Alias.ToUpperInvariant() == "LEDGER")
                        {
                            // LEDGER matches the group against BOOKTYPE.
                            strInnerQuery = strInnerQuery + string.Format(" ( {0}.EXCHANGE = '{1}' and {2}.BOOKTYPE = '{3}' and {4}.VALLAN = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                        else
                        {
                            // Any other alias, BILLCHARGES among them, uses the
                            // Exchcode/Egroup/Vallan columns and keeps every group.
                            strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, selectExh[0].Trim().ToUpperInvariant(), _Alias, selectExh[1].Trim().ToUpperInvariant(), _Alias, selectExh[2]);
                        }
                    }
                }
                // Drops the final "or" and wraps the rest in " and ( ... ) ". Traced for SAUDA
                // with "X-C-1": " ( SAUDA.Exchcode = 'X' and SAUDA.Egroup = 'C' and SAUDA.Vallan =
                // 1 ) or" becomes " and ( ( SAUDA.Exchcode = 'X' and SAUDA.Egroup = 'C' and
                // SAUDA.Vallan = 1 ) ) ". When no entry was kept, an empty string is returned.
                if (strInnerQuery.Length > 0) strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }

        /// <summary>
        /// Passed unchanged to GetFinancialReportNameAsync.
        /// </summary>
        public bool IsLedgerTableUsed { get; set; }

        /// <summary>
        /// Returns extra ledger conditions for the product and segment settings held in
        /// objFinStFilterCriteria. It returns an empty string when neither setting applies, and
        /// also when an exception is logged.
        /// </summary>
        public string CreateQueryForFinanceFilter()
        {
            string sqlText = string.Empty;
            try
            {
                // The product condition is added only when the checkbox state is known and the
                // criteria select a single product (ProductSelection == 1).
                if (chkProdSlcn.IsChecked.HasValue)
                    if (objFinStFilterCriteria.ProductSelection == 1)
                        sqlText = sqlText + string.Format(" and Ledger.nProductcode= '{0}' ", objFinStFilterCriteria.ProductCode);

                // When EntireSegment is 0, the segment combo decides the book type: "Cash Segment"
                // excludes FU, and "Derivatives Segment" keeps only FU. Any other text adds
                // nothing.
                if (objFinStFilterCriteria.EntireSegment == 0)
                {
                    if (cmbSegmentselctn.Text == "Cash Segment")
                        sqlText = sqlText + string.Format(" and Ledger.Booktype!='{0}' ", "FU");
                    else if (cmbSegmentselctn.Text == "Derivatives Segment")
                        sqlText = sqlText + string.Format(" and Ledger.Booktype='{0}' ", "FU");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return sqlText;
        }
        /// <summary>
        /// Prepares the financial-statement request for every client marked 'Y' and starts it
        /// asynchronously. The result arrives in objReport_GetFinancialReportNameCompleted, which
        /// reads the same filter objects built here.
        /// </summary>
        private void getFinStatmnt()
        {
            // A new grid filter is made on each call, but objFinStFilterCriteria is reused and has
            // its fields overwritten below.
            objFinancialStGridFilter = new FinancialGridFilter();
            strQuery = strQueryForWindow = string.Empty;
            // Codes of the selected clients, joined with commas.
            FinStamtClient = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));
            if (FinStamtClient.Trim() != string.Empty)
            {
                // For several clients, builds an OR chain in two column forms. Example with "A,B":
                // strQuery becomes " and ( Ldfibs.Oowncode= 'A' or Ldfibs.Oowncode= 'B' ) ". A
                // single client gets a plain " and ... = 'A' " with no brackets.
                if (FinStamtClient.Contains(","))
                {
                    var llsplit = FinStamtClient.Split(',');
                    if (llsplit.Length > 0)
                    {
                        string clientCode;
                        foreach (var item in llsplit)
                        {
                            clientCode = item;
                            if (clientCode.Trim() != string.Empty)
                            {
                                strQuery = strQuery + string.Format(" Ldfibs.Oowncode= '{0}' or", clientCode);
                                strQueryForWindow = strQueryForWindow + string.Format(" CCLIENTCODE = '{0}' or", clientCode);
                            }
                        }
                        // Remove drops the two characters of the trailing "or" before the chain is
                        // wrapped.
                        strQuery = string.Format(" and ({0} ) ", strQuery.Remove(strQuery.Length - 2, 2));
                        strQueryForWindow = string.Format(" and ({0} ) ", strQueryForWindow.Remove(strQueryForWindow.Length - 2, 2));
                    }
                }
                else
                {
                    strQuery = strQuery + string.Format(" and Ldfibs.Oowncode= '{0}' ", FinStamtClient);
                    strQueryForWindow = strQueryForWindow + string.Format(" and CCLIENTCODE = '{0}' ", FinStamtClient);
                }
            }
            objFinStFilterCriteria.EntireAccounts = 0;
            // The statement period comes from the dates in the shared param object.
            objFinStFilterCriteria.StartDate = param.StrFindate;
            objFinStFilterCriteria.EndDate = param.EndFindate;
            objFinancialStGridFilter.StartDate = param.StrFindate;
            objFinancialStGridFilter.EndDate = param.EndFindate;
            objFinancialStGridFilter.ShowPageNumber = true;
            objFinancialStGridFilter.IgnoreExchange = 0;
            objFinancialStGridFilter.PerticularExchange = 0;
            objFinancialStGridFilter.ExchangeName = "";
            objFinancialStGridFilter.PerticularBranch = 0;
            objFinStFilterCriteria.IgnoreFirmNumber = 0;
            objFinancialStGridFilter.IgnoreFirmNumber = 0;
            objFinancialStGridFilter.strBackEnd = "Oracle";
            objFinancialStGridFilter.strSub = strQuery;
            objFinancialStGridFilter.strDbFalias = " ";
            objFinancialStGridFilter.AngleSelection = 3;
            objFinancialStGridFilter.FirmCodes = "";
            objFinancialStGridFilter.strMain = "";

            // The product and segment conditions are built here, after the criteria fields above
            // have been set.
            objFinancialStGridFilter.strMain = CreateQueryForFinanceFilter();

            objFinStFilterCriteria.BranchCode = string.Empty;
            objFinStFilterCriteria.Criteria = " ";
            objFinStFilterCriteria.CriteriaEnum = ClientCriteria.None;
            objFinStFilterCriteria.EntireBranch = 1;
            objFinStFilterCriteria.EntireExchange = 1;
            objFinStFilterCriteria.EntireOperation = 1;
            objFinStFilterCriteria.ExchangeName = "";
            objFinStFilterCriteria.FinConfirmation = 0;
            objFinStFilterCriteria.GroupSelection = 0;
            objFinStFilterCriteria.GroupName = "Accounts Payable";
            objFinStFilterCriteria.OperationName = "A";
            objFinStFilterCriteria.QueryFilterCriteria = 1;
            objFinStFilterCriteria.SortingBy = "Client Name";
            objFinStFilterCriteria.AngleSelectionClient = 1;
            objFinStFilterCriteria.SegmentName = "All";
            objFinStFilterCriteria.SingleLineNarr = 0;
            objFinStFilterCriteria.UDSSelected = 0;
            objFinStFilterCriteria.SebiNumber = "";
            objFinStFilterCriteria.SortingBy = "Client Name";
            objFinStFilterCriteria.ProductName = "";

            // strSub ends up holding the client filter in the Ldfibs.Oowncode column form.
            objFinancialStGridFilter.strSub = strQueryForWindow.Replace("CCLIENTCODE", "Ldfibs.Oowncode");
            objFinancialStGridFilter.strMain = strQuery.Replace("Ldfibs", "Ledger") + objFinancialStGridFilter.strMain;
            objFinancialStGridFilter.OptionName = "PDF";
            IsLoading = true;
            objReport = ServiceFactory.CreateMyReportsClient();
            // The handler is attached before the call starts so that it cannot miss the
            // completion. It detaches itself when it runs.
            objReport.GetFinancialReportNameCompleted += new EventHandler<GetFinancialReportNameCompletedEventArgs>(objReport_GetFinancialReportNameCompleted);
            objReport.GetFinancialReportNameAsync(objFinStFilterCriteria, objFinancialStGridFilter, IsLedgerTableUsed, "PDF");
        }

        /// <summary>
        /// Runs when the report-name request ends. When ErrorHandle accepts the result, it fills
        /// _EmailLogStatus, shows the status grid and starts ledger PDF generation with e.Result.
        /// </summary>
        private void objReport_GetFinancialReportNameCompleted(object sender, GetFinancialReportNameCompletedEventArgs e)
        {
            // Removing a new delegate instance works because delegates with the same target and
            // method compare equal. This stops the handler from running twice on the next request.
            objReport.GetFinancialReportNameCompleted -= new EventHandler<GetFinancialReportNameCompletedEventArgs>(objReport_GetFinancialReportNameCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, EwiErrorHelper.x1aFunction, null, ""))
            {
                // The two filter objects are serialized to bytes so they can be sent with the PDF
                // request below.
                byte[] LDFinancialGridFilterContent = Server.Serialize(objFinancialStGridFilter);
                byte[] LDFinStFilterCriteriaContent = Server.Serialize(objFinStFilterCriteria);
                // Unpacks the per-client status rows into _EmailLogStatus. Both the grid and
                // MailFinMethod read these rows.
                DeCompressor.Execute(e._ClientDet, out _EmailLogStatus, true, EwiErrorHelper.x1aFunction, "");
                // The tab is shown and the progress timer started only for email; the timer is
                // stopped in _ReportProgressDuplexProxyFin_getLedgerPdfCompleted.
                if (OptionType == "Email")
                {
                    if (!this.ContainsTab("Financial Statement"))
                        this.AddTabItem(FinStatmnt, "Financial Statement");
                    FinStatmnt.myFlipper.StartTimer();
                }
                FinStatmnt.IntializeGrid(_EmailLogStatus);
                _ReportProgressDuplexProxyFin = ServiceFactory.CreateReportProgressServiceClient();
                // The entries are passed by position, not by name, so adding or reordering one
                // changes what each slot holds for getLedgerPdfAsync.
                List<string> lstAddParam = new List<string>();

                lstAddParam.Add(CurrentCompany.Telnofen);
                lstAddParam.Add(CurrentCompany.FinancialYear);
                lstAddParam.Add(objFinancialStGridFilter.StartDate.ToString("dd/MM/yyyy"));
                lstAddParam.Add(objFinancialStGridFilter.EndDate.ToString("dd/MM/yyyy"));
                lstAddParam.Add(CurrentCompany.address1 + " " + CurrentCompany.address2);
                lstAddParam.Add(objFinStFilterCriteria.SebiNumber);
                lstAddParam.Add("From : " + param.StrFindate.ToString("dd/MM/yyyy") + " To : " + param.EndFindate.ToString("dd/MM/yyyy") + " For the Financial Year " + CurrentCompany.FinancialYear);
                lstAddParam.Add(CurrentCompany.CiNumber);
                // FinConfirmation was set to 0 in getFinStatmnt, so this slot receives "False".
                // Any non-zero value would give "True".
                lstAddParam.Add(Convert.ToString(objFinStFilterCriteria.FinConfirmation == 0 ? false : true));
                lstAddParam.Add(Convert.ToString(objFinancialStGridFilter.ShowPageNumber));
                lstAddParam.Add(Convert.ToString(true));
                lstAddParam.Add(objFinStFilterCriteria.SplMsg);
                lstAddParam.Add(Convert.ToString(objFinStFilterCriteria.ShowLedgerDetails));
                lstAddParam.Add("");
                lstAddParam.Add(Convert.ToString(objFinancialStGridFilter.tnSkipPage));
                lstAddParam.Add(Convert.ToString(objFinStFilterCriteria.ShowLedgerDetails));
                IsLoading = true;
                _ReportProgressDuplexProxyFin.getLedgerPdfCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxyFin_getLedgerPdfCompleted);
                _ReportProgressDuplexProxyFin.getLedgerPdfAsync(e.Result, lstAddParam,
                    LDFinancialGridFilterContent, LDFinStFilterCriteriaContent);

                // Removing the handler before adding it keeps exactly one subscription on this
                // shared ServiceFactory event, even after repeated runs. Removing a handler that
                // is not attached has no effect.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                // FinStatmnt_PDFCompleted removes this subscription when it runs.
                FinStatmnt.PDFCompleted += new EventHandler(FinStatmnt_PDFCompleted);
            }
        }

        /// <summary>
        /// Sends one email per _EmailLogStatus row whose CSENDSTATUS is "Success" and whose
        /// COWNCODE matches a client. A client matches on the part of cClientCode before '^', so
        /// "C1^X" matches COWNCODE "C1".
        /// </summary>
        private void MailFinMethod(string message)
        {
            int _fininx;
            // This local param hides the param field that other methods read dates from; inside
            // this method, param means the email parameters.
            Model.EmailParameter param;
            for (int i = 0; i < _EmailLogStatus.Count; i++)
            {
                if (listClients.Any(c => c.cClientCode.Split('^')[0] == _EmailLogStatus[i].COWNCODE
                  && _EmailLogStatus[i].CSENDSTATUS == "Success"))
                {
                    // Picks the first matching client, so when two clients share the code before
                    // '^', the earlier one is used.
                    _fininx = listClients.IndexOf(listClients.FirstOrDefault(c => c.cClientCode.Split('^')[0] == _EmailLogStatus[i].COWNCODE));
                    param = new Model.EmailParameter();
                    // Blank address fields are sent as null rather than as empty text.
                    param.ToAddress = !string.IsNullOrWhiteSpace(listClients[_fininx].Email) ? listClients[_fininx].Email : null;
                    param.CcAddress = !string.IsNullOrWhiteSpace(listClients[_fininx].EmailCC) ? listClients[_fininx].EmailCC : null;
                    param.BccAddress = !string.IsNullOrWhiteSpace(listClients[_fininx].EmailBCC) ? listClients[_fininx].EmailBCC : null;
                    param.AttachmentPath = _EmailLogStatus[i].FILELOCATION;
                    // The subject uses the full cClientCode, including any part after '^'.
                    param.Subject = string.Format("Financial Statement for Client : {0} ", listClients[_fininx].cClientCode);
                    param.Message = message;
                    FinCount = 0;
                    param.ClientCode = listClients[_fininx].cClientCode;
                    param.Category = "Finance";
                    // The same report code that FinStatmnt_PDFCompleted passes to getRptBody.
                    param.ReportCode = "RPT-000004";
                    param.TransactionDate = dttrasdate.DateTime;
                    IsLoading = true;
                    // Each email gets its own client and handler subscription. The user state
                    // "FinCall~" plus the client code is passed with each call so that its
                    // completion can be told apart.
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.SendEmailCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_proxyQueryData_SendEmailCompleted);
                    _proxyQueryData.SendEmailAsync(param, string.Format("FinCall~{0}", listClients[_fininx].cClientCode));
                }
            }
        }

        /// <summary>
        /// Runs once FinStatmnt reports that its PDFs are finished. It unsubscribes itself, then
        /// prepares the email body for "Email" or uploads by FTP for any other option.
        /// </summary>
        private void FinStatmnt_PDFCompleted(object sender, EventArgs e)
        {
            IsLoading = false;
            FinStatmnt.PDFCompleted -= new EventHandler(FinStatmnt_PDFCompleted);
            if (OptionType == "Email")
                getRptBody("RPT-000004", "FinRptCall");
            else
                SendFTP("FTPFinRpt");
        }

        /// <summary>
        /// Only stops the progress timer that was started for the email option.
        /// </summary>
        private void _ReportProgressDuplexProxyFin_getLedgerPdfCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            FinStatmnt.myFlipper.StopTimer();
        }

        private List<Model.EmailLogGrid> mlist { get; set; }

        /// <summary>
        /// Validates the contract options and starts the merged contract request. The request runs
        /// only when settlement rows exist and no conflicting options are chosen.
        /// </summary>
        private void DailyContract()
        {
            // Option flags are cleared on every run so that choices from an earlier run do not
            // carry over.
            clearcropclicked = false;
            mergeclicked = false;
            mutualclicked = false;
            GSTclicked = false;
            bothdatfiles = false;
            IncludeBF = false;

            if (lstStlemntMstrpass.Count == 0)
            {
                MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
            }
            else
            {
                // prepareexch is called before the filters because each filter below reads exch.
                prepareexch();
                // The same exch list yields seven filters. Each one differs only in the alias,
                // which fixes its column names and which groups it keeps.
                tcCashsettlementfilter = PrepareExchangeOption("SAUDA", exch);
                tcFosettlementfilter = PrepareExchangeOption("FOSAUDA", exch);
                tcSettlementfilter = PrepareExchangeOption("SETTLE", exch);
                tcLedgerfilter = PrepareExchangeOption("LEDGER", exch);
                tcDigitalfilter = PrepareExchangeOption("TBLDIGITALREPORTS", exch);
                tcContractFilter = PrepareExchangeOption("CONTRACT", exch);
                tcBillChargesFilter = PrepareExchangeOption("BILLCHARGES", exch);
                // Comma-separated exchange codes of the settlement rows marked as selected.
                tcExchangefilter = string.Join(",", lstStlemntMstrpass.Where(x => x.NSelect == true).Select(y => y.EXCHCODE));
                tnEnableClearCorp = 0;
                tnentirecontract = 0;
                tnIgnoreeconfirm = 0;
                tnignoreinstitution = 0;
                tnMutualFund = 0;
                tnGSTContract = 0;
                CommMergedCont = 0;
                AlternateColor = "N";
                // Options are found by substring in the combo text, so several can be active at
                // once. Each match sets its numeric flag for the service call.
                if (cmbContractctn.Text.Contains("Alternate Colour"))
                    AlternateColor = "Y";

                if (cmbContractctn.Text.Contains("Ignore Institution"))
                    tnignoreinstitution = 1;

                // Enable Clear Corp and Merge Contract both set tnentirecontract; only Clear Corp
                // also sets tnEnableClearCorp.
                if (cmbContractctn.Text.Contains("Enable Clear Corp"))
                {
                    tnentirecontract = 1;
                    tnEnableClearCorp = 1;
                    clearcropclicked = true;
                }

                if (cmbContractctn.Text.Contains("Merge Contract"))
                {
                    tnentirecontract = 1;
                    mergeclicked = true;
                }

                if (cmbContractctn.Text.Contains("Mutual Fund"))
                {
                    tnMutualFund = 1;
                    mutualclicked = true;
                }

                // The value is 2 rather than 1; _ReportData_MergedContractCompleted maps 2 to "Y"
                // in its parameter list.
                if (cmbContractctn.Text.Contains("Only E-Confirmation Clients"))
                    tnIgnoreeconfirm = 2;

                if (cmbContractctn.Text.Contains("GST Implementation"))
                {
                    tnGSTContract = 1;
                    GSTclicked = true;
                }

                if (cmbContractctn.Text.Contains("Commodity Merged Contract"))
                    CommMergedCont = 1;

                if (cmbContractctn.Text.Contains("Include B/F"))
                    IncludeBF = true;

                // Mutual Fund cannot be combined with Clear Corp or with Merge Contract. Either
                // pair shows a message and returns before any request starts. The numeric flags
                // set above stay as they are.
                if (clearcropclicked && mutualclicked)
                {
                    MessageHelper.Show("You can select either Enable Clear Corp or Mutual Fund", "Selection Problem");
                    return;
                }

                else if (mergeclicked && mutualclicked)
                {
                    MessageHelper.Show("You can select either Merge Contract or Mutual Fund", "Selection Problem");
                    return;
                }

                else
                {
                    contractangleselection = 1;

                    // Same selection rule as getFinStatmnt: clients whose cStatus is "Y".
                    Contractclientcode = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));
                    IsLoading = true;
                    _ReportData = ServiceFactory.CreateMyReportsClient();
                    _ReportData.MergedContractCompleted += new EventHandler<_ReportDataProxy.MergedContractCompletedEventArgs>(_ReportData_MergedContractCompleted);
                    // A long positional argument list. RptLocation is the folder returned by the
                    // user-profile handler, and the reordering warning given for the ledger
                    // parameter list applies here as well.
                    _ReportData.MergedContractAsync(tcCashsettlementfilter,
                        tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter,
                        Contractclientcode, tcExchangefilter, param.dttransdate, 0, 0, contractangleselection, true, "", "", 2, 1,
                        0, 0, 0, tnIgnoreeconfirm, 0, "", tnignoreinstitution, "", "", 0,
                        "", 0, false, "", "", "", "", "", "PDF", RptLocation, "E-signer", "ContractNo2111",
                        1, tnGSTContract, 0, tnEnableClearCorp, 0, 0, null);
                }
            }
        }

        /// <summary>
        /// Stores the user's download folder in RptLocation for later contract requests. A blank
        /// result shows a message and leaves RptLocation unchanged.
        /// </summary>
        private void _proxymain_getUserProfDownldLoctnCompleted(object sender, _MainReportProxy.getUserProfDownldLoctnCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymain.getUserProfDownldLoctnCompleted -= new EventHandler<_MainReportProxy.getUserProfDownldLoctnCompletedEventArgs>(_proxymain_getUserProfDownldLoctnCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, EwiErrorHelper.x1aFunction, null, ""))
                {
                    if (!string.IsNullOrWhiteSpace(e.Result.ToString()))
                    {
                        RptLocation = e.Result.ToString();
                        dttrasdate.Focus();
                    }
                    else
                    {
                        MessageHelper.Show("No Download Directory available in User Profile Settings", "No Directory");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the merged contract request ends. It proceeds only if ErrorHandle accepts the
        /// result and a zip stream came back. It then loads the client grid and starts PDF
        /// generation from the returned XML file name and file paths.
        /// </summary>
        private void _ReportData_MergedContractCompleted(object sender, _ReportDataProxy.MergedContractCompletedEventArgs e)
        {
            _ReportData.MergedContractCompleted -= new EventHandler<_ReportDataProxy.MergedContractCompletedEventArgs>(_ReportData_MergedContractCompleted);
            List<Model.getContractClientMaster> lstchntContractClientMaster = new List<Model.getContractClientMaster>();
            List<ListContainer> listcontainknownfile = null;
            List<string> filepath = null;
            string VFinance = string.Empty;
            int tnClearingContractReport = 0;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, EwiErrorHelper.x1aFunction, null, "") && e.Result.ZipStream != null)
            {
                // Unpacks the zip into containers; the first container holds the contract client
                // list.
                if (DeCompressor.Execute(e.Result, out listcontainknownfile, true, EwiErrorHelper.x1aFunction, ""))
                {
                    {
                        // For email, the file name column is shown, the status tab is added once
                        // and the progress timer is started.
                        if (OptionType == "Email")
                        {
                            gcFileNameCol = DuplexExpStatus.gceFileName;
                            gcFileNameCol.Visible = true;
                            if (!this.ContainsTab("Daily Contract Status"))
                                this.AddTabItem(DuplexExpStatus, "Daily Contract Status");
                            DuplexExpStatus.myFlipper.StartTimer();
                        }
                        DuplexExpStatus.IntializeValue();
                        lstchntContractClientMaster = DeCompressor.Execute<List<Model.getContractClientMaster>>(listcontainknownfile[0].ListItem, "");
                        InitialiseChartGrid(lstchntContractClientMaster);

                        VFinance = e.VFinanceBalFile;

                        filepath = e.lstFilePaths;

                        string xmlFile = e.vXmlFileName.ToString();

                        List<string> strAppendParamter = new List<string>();
                        // Slot 0 is "Y" only when "Only E-Confirmation Clients" set
                        // tnIgnoreeconfirm to 2; the other slots are fixed.
                        strAppendParamter.Add(tnIgnoreeconfirm == 2 ? "Y" : "N");
                        strAppendParamter.Add("");
                        strAppendParamter.Add("");
                        strAppendParamter.Add("");
                        strAppendParamter.Add("N");

                        _proxyaddon = ServiceFactory.CreateAddonServiceClient();

                        IsLoading = true;
                        // Records the start of the merged contract PDF run in the option history.
                        _proxyaddon.OptionHistoryAsync("Main Report", "Main Report-Contract Details - Merge Contract PDF Start", 2111, null);

                        int tnMergedRelease = 0;
                        // Example: with "Enable Clear Corp" chosen, tnMergedRelease is 10. If
                        // "Single Page Header" is also chosen, tnClearingContractReport becomes 2
                        // and tnMergedRelease goes back to 0.
                        if (cmbContractctn.Text.Contains("Enable Clear Corp"))
                            tnMergedRelease = 10;

                        if (cmbContractctn.Text.Contains("Single Page Header"))
                        {
                            // Clear Corp takes priority over Merge Contract: 2 for Clear Corp,
                            // otherwise 1 for Merge Contract, otherwise 0.
                            tnClearingContractReport = cmbContractctn.Text.Contains("Enable Clear Corp") ? 2 : cmbContractctn.Text.Contains("Merge Contract") ? 1 : 0;
                            tnMergedRelease = 0;

                        }

                        _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                        _ReportProgressDuplexProxy.GeneratePdfCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                        // The transaction date is sent in dd/MMM/yyyy form, unlike the dd/MM/yyyy
                        // form used for the ledger PDFs.
                        _ReportProgressDuplexProxy.GeneratePdfAsync(xmlFile,
                        param.dttransdate.Date.ToString("dd/MMM/yyyy"), filepath, AlternateColor, tnMergedRelease, strAppendParamter, VFinance, tnGSTContract, "", 1, tnClearingContractReport, "", "", "", "", "", "");
                        // Remove-then-add keeps a single subscription on the shared count event.
                        ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);

                        // DuplexExpStatus_PDFCompleted is expected to run once this status control
                        // reports that its PDFs are complete.
                        DuplexExpStatus.PDFCompleted += new EventHandler(DuplexExpStatus_PDFCompleted);
                    }

                }
            }
        }
    }
}
