/*
 * Passes calls from client code to a remote report service over WCF. Each public method sends its
 * arguments unchanged and in the same order to the same-named operation on base.Channel, and
 * returns that operation's result; it adds no validation, caching or state of its own. Out
 * parameters are filled from the service reply, not computed here. Endpoint, binding and channel
 * lifetime come from ClientBase and the class's other partial parts, so all calls on one instance
 * share one channel, and once that channel faults every later call on the instance fails as well.
 */
using System;
using System.Collections.Generic;
using Model;
using System.ServiceModel;

namespace FenraTo.MISReportProxy
{
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService
    {
        /// <summary>
        /// The start and end dates are not compared here, so a reversed range travels to the
        /// service unchanged. The account code string is also sent as given, including null or
        /// empty.
        /// </summary>
        public clsZipFile getAuditHavala(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode)
        {
            return base.Channel.getAuditHavala(tdAuditstartdate, tdAuditenddate, tcAccountcode);
        }
        /// <summary>
        /// Both flags are ints, and they sit on either side of the account code. Swapping
        /// tnAcctorOperator and tnIgnoreacctopname still compiles, but it silently sends each value
        /// into the other's slot.
        /// </summary>
        public clsZipFile getAuditBillSum(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname)
        {
            return base.Channel.getAuditBillSum(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        /// <summary>
        /// Takes the same three arguments as getAuditHavala in the same order, but goes to a
        /// separate service operation.
        /// </summary>
        public clsZipFile getAuditNoDelivery(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode)
        {
            return base.Channel.getAuditNoDelivery(tdAuditstartdate, tdAuditenddate, tcAccountcode);
        }

        /// <summary>
        /// The first five parameters match getAuditBillSum in name, type and order, and OptionType
        /// is added last. A caller switching between the two only needs to add the trailing string.
        /// </summary>
        public clsZipFile getHrtBlockAudit(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, string OptionType)
        {
            return base.Channel.getHrtBlockAudit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, OptionType);
        }
        /// <summary>
        /// The parameter object is serialized into the request. Changes the service makes to it are
        /// not written back to the caller's instance, because it is not passed by ref or out.
        /// </summary>
        public clsZipFile getEmailregister(Model.modSMSDetailReportparam vmodSMSDetailReportparam)
        {
            return base.Channel.getEmailregister(vmodSMSDetailReportparam);
        }
         

        /// <summary>
        /// The three arguments are two strings around one date. The date is forwarded as a DateTime
        /// value, and its Kind is whatever the caller set.
        /// </summary>
        public Model.clsZipFile getSettlementDetails(string tcDateCategory, System.DateTime tdTransactionDate, string tcSegment)
        {
            return base.Channel.getSettlementDetails(tcDateCategory, tdTransactionDate, tcSegment);
        }
        /// <summary>
        /// Returns a string rather than a zip. This method does not inspect or interpret that
        /// string, so the caller must check it for whatever the service reports.
        /// </summary>
        public string InsertEmailLog(string filePath, string fileName)
        {
            return base.Channel.InsertEmailLog(filePath, fileName);
        }
        /// <summary>
        /// p_opType is assigned only when the remote call returns. If the call throws, C# treats
        /// the caller's variable as not definitely assigned afterwards. The same request type is
        /// used by getEmailregister.
        /// </summary>
        public clsZipFile dosEmailLogReg(out string p_opType, Model.modSMSDetailReportparam vmodSMSDetailReportparam)
        {
            return base.Channel.dosEmailLogReg(out p_opType, vmodSMSDetailReportparam);
        }

        /// <summary>
        /// Takes no arguments, so every call goes to the service; nothing is cached on the client.
        /// </summary>
        public clsZipFile getPledgeCode()
        {
            return base.Channel.getPledgeCode();
        }

        /// <summary>
        /// The return value and tcOutputfile are two separate clsZipFile objects, both taken from
        /// the same reply. The caller has to read both to get everything the operation returns.
        /// </summary>
        public clsZipFile getomnyfileexp(out clsZipFile tcOutputfile, System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName)
        {
            return base.Channel.getomnyfileexp(out tcOutputfile, tdTransactionDate, tdFinancialDate, tcSegmenttype, tcFileName);
        }

        /// <summary>
        /// PreFinancialYear is a plain string and is forwarded with no format check on this side.
        /// </summary>
        public clsZipFile getInspBookofAccounts(System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear)
        {
            return base.Channel.getInspBookofAccounts(tdStartDate, tdEndDate, PreFinancialYear);
        }

        /// <summary>
        /// The list is serialized as it stands when the call is made. Any edits the service makes
        /// to it are not visible in the caller's list. The two out values and the returned zip are
        /// filled together from one reply.
        /// </summary>
        public clsZipFile ExportInspBookofAccounts(out string tcBookAcfile, out clsZipFile vFileDetail, System.Collections.Generic.List<Model.InspBookofAcctsSC> _listBookAc)
        {
            return base.Channel.ExportInspBookofAccounts(out tcBookAcfile, out vFileDetail, _listBookAc);
        }

        /// <summary>
        /// lnReversal is an int, passed through without being limited to any range here.
        /// </summary>
        public clsZipFile getOurGainCalc(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal)
        {
            return base.Channel.getOurGainCalc(ldStartDate, ldEndDate, lnReversal);
        }

        /// <summary>
        /// Both arguments are strings, so passing them in the wrong order compiles and reaches the
        /// service with the values swapped.
        /// </summary>
        public clsZipFile GetRMClientDetails(string tcStatus, string fileName)
        {
            return base.Channel.GetRMClientDetails(tcStatus, fileName);
        }

        /// <summary>
        /// Sends a single Model.DormantSuspensionDetail object, serialized like any other
        /// parameter, as the whole request.
        /// </summary>
        public clsZipFile getDormantSuspensionDetail(Model.DormantSuspensionDetail DormantSuspansionParam)
        {
            return base.Channel.getDormantSuspensionDetail(DormantSuspansionParam);
        }

        /// <summary>
        /// The three dates are not adjacent: TransDate and PayinDate come first, and tdVoucherDate
        /// sits sixth after the file name. Passing the voucher date in an early slot still
        /// compiles. The result is a string.
        /// </summary>
        public string SebiReportSave(DateTime TransDate, DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, DateTime tdVoucherDate, string BatchNo)
        {
            return base.Channel.SebiReportSave(TransDate, PayinDate, ModeofSettle, TotalClient, lcFileName, tdVoucherDate, BatchNo);
        }

        /// <summary>
        /// Parameterless call. Each invocation makes a fresh round trip to the service.
        /// </summary>
        public Model.clsZipFile getClientLedgerAndStockClearanceDetails()
        {
            return base.Channel.getClientLedgerAndStockClearanceDetails();
        }

        /// <summary>
        /// Arguments are positional and mix int, short, double, string and DateTime. Only
        /// tnIgnorespanmaster, tnIgnoreInstitution and tnConsideralldone are short, so an int
        /// variable passed to them needs an explicit cast; a constant int in range converts
        /// implicitly. Neighbouring ints or dates can be swapped without any compile error.
        /// </summary>
        public Model.clsZipFile fundsecflushout(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, int tnClearstocks, int Collateraladd, double tnStocktimes, int tnEntirebank, string tcBankcode, short tnIgnorespanmaster, short tnIgnoreInstitution, int tnIngoreInactiveClient, 
            short tnConsideralldone, int tnProcessall, int tnIncludeTurnover, System.DateTime tdIlliquiddate, int tnIgnoresebimtfclient, int tnTotaldays, int tnIgnoreProaccounts, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnoreAdhoc, double tnMaximumretentionamount, int tnIgnorecusaaccount, int tnZeroAccount, System.DateTime tdSettlementdate, int tnOnlycreditaccount, double tnAdditionalpercentage, System.DateTime tdPayindate)
        {
            return base.Channel.fundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnClearstocks, Collateraladd, tnStocktimes, tnEntirebank, tcBankcode, tnIgnorespanmaster, tnIgnoreInstitution, tnIngoreInactiveClient, tnConsideralldone, tnProcessall, tnIncludeTurnover, tdIlliquiddate, tnIgnoresebimtfclient, tnTotaldays, tnIgnoreProaccounts, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnoreAdhoc, tnMaximumretentionamount, tnIgnorecusaaccount, tnZeroAccount, tdSettlementdate, tnOnlycreditaccount, tnAdditionalpercentage, tdPayindate);
        }

        /// <summary>
        /// The first thirty parameters, from tnDatasessionid through tnIgnoreHaircut, match
        /// fundsecflushout in name, type and order; after that the two lists differ. Here
        /// tnIgnorespanmaster is an int, while in fundsecflushout it is a short, so code shared
        /// between the two calls must use the right type for each.
        /// </summary>
        public Model.clsZipFile fundsecannexure(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, short tnConsideralldone, System.DateTime tdPayindate, int tnApplyhaircuttorelstock, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster)
        {
            return base.Channel.fundsecannexure(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnConsideralldone, tdPayindate, tnApplyhaircuttorelstock, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
        }

        /// <summary>
        /// Matches fundsecflushout only up to tcDatacriteria. The extra tcFinancialyear then shifts
        /// every later argument by one place, and tnChargeabove takes the position of
        /// interestAbove. Code built by copying a fundsecflushout argument list needs adjusting
        /// after the twentieth argument.
        /// </summary>
        public Model.clsZipFile clifundsecflushout(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, string tcFinancialyear, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, string tcClientcode, string tcBranchcode, int tnIgnoreHaircut, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, System.DateTime tdPayindate)
        {
            return base.Channel.clifundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tcFinancialyear, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tcClientcode, tcBranchcode, tnIgnoreHaircut, tdIlliquiddate, tnIgnoreSebimtfproduct, tdPayindate);
        }

        /// <summary>
        /// tnBatchnumber is an out value filled from the reply, not an input. The four narration
        /// lines are adjacent strings, so their order is kept only by position. IsBradeLin is the
        /// only bool, while tnConsideralldone is an int here.
        /// </summary>
        public Model.clsZipFile findemexport(out int tnBatchnumber, System.DateTime tdVoucherdate, System.DateTime tdStartdate, string lcFileName, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketDate, string tcDatacriteria, int tnClearstocks, int tnCollateralAdd, int tnApplyHaircut, bool IsBradeLin, int tnLowestratefirst, int tnConsideralldone, int tnScripvarmargin, 
            int tnRtgsgeneratechequeno, int tnIgnoreinactive, string tcCliTransferfile, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnUppersideqty, int tnTransfertodefault, int tnIgnorecusaaccount, System.DateTime tdPayindate, int tnUsecommonsequence)

        {
            return base.Channel.findemexport(out tnBatchnumber, tdVoucherdate, tdStartdate, lcFileName, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tdTodaydate, tdPoadate, tdMarketDate, tcDatacriteria, tnClearstocks, tnCollateralAdd, tnApplyHaircut, IsBradeLin, tnLowestratefirst, tnConsideralldone, 
                    tnScripvarmargin, tnRtgsgeneratechequeno, tnIgnoreinactive, tcCliTransferfile, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnUppersideqty, tnTransfertodefault, tnIgnorecusaaccount, tdPayindate, tnUsecommonsequence);
        }

        /// <summary>
        /// The shared arguments are in a different order from findemexport: lcFileName comes before
        /// tdStartdate, and tdVoucherdate comes later. tnConsideralldone is a short here, unlike in
        /// findemexport. The fileName list is serialized as it stands when the call is made.
        /// </summary>
        public Model.clsZipFile BradeLinfindemexport(out int tnBatchnumber, string lcFileName, System.DateTime tdStartdate, string tcBenholdingxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcDatacriteria, int tnClearstocks, int tnCollateraladd, int tnApplyhaircut, short tnConsideralldone, int tnScripvarmargin, System.Collections.Generic.List<string> fileName, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnorecusaaccount, System.DateTime tdPayindate)
        {
            return base.Channel.BradeLinfindemexport(out tnBatchnumber, lcFileName, tdStartdate, tcBenholdingxmlfile, tcExchangecode, tdVoucherdate, tdTodaydate, tdPoadate, tdMarketdate, tcDatacriteria, tnClearstocks, tnCollateraladd, tnApplyhaircut, tnConsideralldone, tnScripvarmargin, fileName, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnorecusaaccount, tdPayindate);
        }

        /// <summary>
        /// Returns a new List&lt;string&gt; built from the reply. Changing that list on the client
        /// has no effect on the service.
        /// </summary>
        public System.Collections.Generic.List<string> lastchequenoAndShowCash(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno)
        {
            return base.Channel.lastchequenoAndShowCash(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno);
        }

        /// <summary>
        /// tnSettlement is the only int. It sits between the two code strings and the transaction
        /// date.
        /// </summary>
        public Model.clsZipFile getSettlementmaster(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate)
        {
            return base.Channel.getSettlementmaster(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
        }

        /// <summary>
        /// messageBody is an out string filled alongside the returned zip. The first thirty inputs
        /// after it follow the fundsecflushout order. tnBatchnumber is an input here, whereas
        /// findemexport and BradeLinfindemexport return it as out. tlFinanceIncludemarginaccount is
        /// the only bool, tnConsideralldone is a short and tnIgnorespanmaster is an int.
        /// </summary>
        public Model.clsZipFile getLetterTheme(out string messageBody, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut,
            System.DateTime tdVoucherDate, short tnConsideralldone, int addCollateral, int benHolding, System.DateTime DematTranDate, int tnLowestratefirst, bool tlFinanceIncludemarginaccount, int tnApplyhaircuttorelstock, int tnPrintFinStat, int tnPrintDematStat, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIncludepreviousyear, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster)
        {
            return base.Channel.getLetterTheme(out messageBody, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest,
            tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tdVoucherDate, tnConsideralldone, addCollateral, benHolding, DematTranDate, tnLowestratefirst, tlFinanceIncludemarginaccount, tnApplyhaircuttorelstock, tnPrintFinStat, tnPrintDematStat, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIncludepreviousyear, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
        }

        /// <summary>
        /// Parameterless, and a separate remote operation from getExchangeDetailsWithBookType
        /// below.
        /// </summary>
        public Model.clsZipFile getExchangeDetails()
        {
            return base.Channel.getExchangeDetails();
        }

        /// <summary>
        /// Distinct operation from getExchangeDetails. Calling one does not fill in or refresh what
        /// the other returns.
        /// </summary>
        public Model.clsZipFile getExchangeDetailsWithBookType()
        {
            return base.Channel.getExchangeDetailsWithBookType();
        }

        /// <summary>
        /// Returns one double and sets TotalRecords to another from the same reply. Both values
        /// therefore come from a single round trip, whereas two separate calls could pair values
        /// taken at different moments.
        /// </summary>
        public double FinDemExportProgress(out double TotalRecords)
        {
            return base.Channel.FinDemExportProgress(out TotalRecords);
        }

        /// <summary>
        /// GetLayoutStream takes the same two strings in the same order but calls a different
        /// operation.
        /// </summary>
        public Model.clsZipFile GetLayout(string reportCode, string reportName)
        {
            return base.Channel.GetLayout(reportCode, reportName);
        }

        /// <summary>
        /// Returns a clsZipFile, while GetLayoutStreamGrid returns a raw byte array. Callers handle
        /// the two results differently.
        /// </summary>
        public Model.clsZipFile GetLayoutStream(string reportCode, string reportName)
        {
            return base.Channel.GetLayoutStream(reportCode, reportName);
        }

        /// <summary>
        /// Only the path text is sent. This method reads no file content and uploads nothing
        /// itself.
        /// </summary>
        public string SaveLayout(string path)
        {
            return base.Channel.SaveLayout(path);
        }
        /// <summary>
        /// Same shape as SaveLayout: a path string goes out and a string comes back.
        /// </summary>
        public string UpdateLayout(string path)
        {
            return base.Channel.UpdateLayout(path);
        }

        /// <summary>
        /// Takes a whole Model.LetterLayout, which is serialized into the request, whereas
        /// DeleteLayoutGrid takes just a file name.
        /// </summary>
        public string DeleteLayout(Model.LetterLayout layout)
        {
            return base.Channel.DeleteLayout(layout);
        }

        /// <summary>
        /// Both parameters are strings, with the body first and the report code second. Reversing
        /// them compiles and sends each value into the other's slot.
        /// </summary>
        public string SaveMailBody(string MailBody, string reportCode)
        {
            return base.Channel.SaveMailBody(MailBody, reportCode);
        }

        /// <summary>
        /// tnUniqueMenuID is forwarded as an int with no check here. Exchange and settlement are
        /// passed as strings, not numbers.
        /// </summary>
        public string InsertClientTransfer(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID)
        {
            return base.Channel.InsertClientTransfer(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
        }
        /// <summary>
        /// The six doubles are strictly positional, first to sixth. Fambreakupbrokmth,
        /// Introbrokcompmth and Introbreakupbrokmth take this exact parameter list.
        /// </summary>
        public Model.clsZipFile Fambrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok)
        {
            return base.Channel.Fambrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
        }

        /// <summary>
        /// This parameter list, ending in the int tnInclstkprice, is shared with CTCLTerminalBrok,
        /// Familycrossmonth, Introbrokmth, Introcrossmonth and getInstturnbrokerage.
        /// </summary>
        public Model.clsZipFile Robrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice)
        {
            return base.Channel.Robrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }

        /// <summary>
        /// Parameterless lookup forwarded to the service as is.
        /// </summary>
        public Model.clsZipFile getMisMasterDetails()
        {
            return base.Channel.getMisMasterDetails();
        }

        /// <summary>
        /// Same first two arguments as GetLayout, plus cSoftwareType as a third string.
        /// </summary>
        public Model.clsZipFile GetLayoutGrid(string reportCode, string reportName, string cSoftwareType)
        {
            return base.Channel.GetLayoutGrid(reportCode, reportName, cSoftwareType);
        }

        /// <summary>
        /// Returns the service's bytes directly as byte[] instead of a clsZipFile.
        /// </summary>
        public byte[] GetLayoutStreamGrid(string reportCode, string reportName, string cSoftwaretype)
        {
            return base.Channel.GetLayoutStreamGrid(reportCode, reportName, cSoftwaretype);
        }

        /// <summary>
        /// Only the file name string is sent, and the service's string reply is returned without
        /// inspection.
        /// </summary>
        public string SaveLayoutGrid(string fileName)
        {
            return base.Channel.SaveLayoutGrid(fileName);
        }

        /// <summary>
        /// Deletes by file name, unlike DeleteLayout, which sends a Model.LetterLayout object.
        /// </summary>
        public string DeleteLayoutGrid(string fileName)
        {
            return base.Channel.DeleteLayoutGrid(fileName);
        }

        /// <summary>
        /// Parameter list identical to Robrokmth, but it reaches a different service operation.
        /// </summary>
        public clsZipFile CTCLTerminalBrok(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice)
        {
            return base.Channel.CTCLTerminalBrok(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }

        /// <summary>
        /// The product filter comes first and the branch filter second. Both are strings, so their
        /// order is checked only by position.
        /// </summary>
        public Model.clsZipFile getCTCLMasterDetails(string lcProductFirmFilter, string lcBranchFirmFilter)
        {
            return base.Channel.getCTCLMasterDetails(lcProductFirmFilter, lcBranchFirmFilter);
        }

        /// <summary>
        /// Same parameters as Robrokmth, forwarded unchanged.
        /// </summary>
        public Model.clsZipFile Familycrossmonth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice)
        {
            return base.Channel.Familycrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }

        /// <summary>
        /// Three arguments passed straight through. ExportDalvezoInterface takes the same three.
        /// </summary>
        public Model.clsZipFile DalvezoInterface(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate)
        {
            return base.Channel.DalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
        }

        public string ExportDalvezoInterface(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate)
        {
            // This returns a string, whereas DalvezoInterface with the same arguments returns a
            // zip.
            return base.Channel.ExportDalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
        }

        /// <summary>
        /// Parameterless; the returned zip comes straight from the reply.
        /// </summary>
        public Model.clsZipFile getDataCategory()
        {
            return base.Channel.getDataCategory();
        }

        /// <summary>
        /// FileName is forwarded as a string. This method does not check that the name exists or
        /// has any particular form.
        /// </summary>
        public Model.clsZipFile DownloadZip(string FileName)
        {
            return base.Channel.DownloadZip(FileName);
        }

        /// <summary>
        /// Same eleven-parameter shape as Fambrokmth, with the six doubles again in first-to-sixth
        /// order.
        /// </summary>
        public Model.clsZipFile Fambreakupbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok)
        {
            return base.Channel.Fambreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
        }

        /// <summary>
        /// Shares the Robrokmth parameter list.
        /// </summary>
        public Model.clsZipFile Introbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice)
        {
            return base.Channel.Introbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }

        /// <summary>
        /// Shares the Fambrokmth parameter list, including the six positional doubles.
        /// </summary>
        public Model.clsZipFile Introbrokcompmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok)
        {
            return base.Channel.Introbrokcompmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
        }

        /// <summary>
        /// Shares the Robrokmth parameter list and forwards it in the same order.
        /// </summary>
        public Model.clsZipFile Introcrossmonth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice)
        {
            return base.Channel.Introcrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }

        /// <summary>
        /// Shares the Fambrokmth parameter list and forwards it in the same order.
        /// </summary>
        public Model.clsZipFile Introbreakupbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok)
        {
            return base.Channel.Introbreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
        }

        /// <summary>
        /// Fifty-two positional arguments, almost all ints. The three doubles
        /// (tnCreditforsalehaircut, tnPoabankhaircut, tnSarsforsalehaircut) and four dates are
        /// scattered through the list. tnPoaSeperateFile and tnPoaseperatefile1 are separate
        /// parameters, so each must get its own value. Any misplaced int compiles without warning.
        /// </summary>
        public Model.clsZipFile getValtetoScheduler(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcStockfile, string tcPoafile, string tcFilepath, string tcFirmnumber, string tcFinancialyear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnNriclearstocks, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnStockbifurcation, int tnGlobalaverageprice, 
            int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, string tcExchangeoperation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnIgnoreSebimtf, int tnOnlybencusaccount, int tnFastmethod)
        {
            return base.Channel.getValtetoScheduler(tcDatacriteria, tcFirmfilter, tdPoadate, tcStockfile, tcPoafile, tcFilepath, tcFirmnumber, tcFinancialyear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile1, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnNriclearstocks, tnIgnoreprovider, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnProductenabled, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tcExchangeoperation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnIgnoreSebimtf, tnOnlybencusaccount, tnFastmethod);
        }

        /// <summary>
        /// tcImportClientList is a single string, not a collection. tncommodity comes before it as
        /// an int.
        /// </summary>
        public Model.clsZipFile OutSourceStatic(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList)
        {
            return base.Channel.OutSourceStatic(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList);
        }

        /// <summary>
        /// Parameterless; a separate operation from FirmDetails.
        /// </summary>
        public Model.clsZipFile GetFirmList()
        {
            return base.Channel.GetFirmList();
        }

        /// <summary>
        /// Takes a firm number and one date, and returns the service's zip unchanged.
        /// </summary>
        public Model.clsZipFile GetTransactionlessdate(string tcfirmnumber, System.DateTime tdfromdate)
        {
            return base.Channel.GetTransactionlessdate(tcfirmnumber, tdfromdate);
        }

        /// <summary>
        /// Takes tdLessdate where OutSourceStatic takes tdTodate, and puts the commodity int last,
        /// after tcFileformat. That changes the positions relative to the other OutSourceStatic
        /// calls.
        /// </summary>
        public Model.clsZipFile OutSourceStaticSummary(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdLessdate, string tcFileformat, int tnCommodity)
        {
            return base.Channel.OutSourceStaticSummary(tcfirmnumber, tdFromdate, tdLessdate, tcFileformat, tnCommodity);
        }

        /// <summary>
        /// Matches OutSourceStatic's five parameters in order, then adds tnBounceContract and
        /// FileFormat at the end.
        /// </summary>
        public Model.clsZipFile OutSourceStaticnewformat(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList, int tnBounceContract, string FileFormat)
        {
            return base.Channel.OutSourceStaticnewformat(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList, tnBounceContract, FileFormat);
        }

        /// <summary>
        /// tnEntireFirm is an int, forwarded unchanged. DuplicateEmailDetails takes the same two
        /// arguments.
        /// </summary>
        public Model.clsZipFile DuplicateMobileDetails(string tcFirmfilter, int tnEntireFirm)
        {
            return base.Channel.DuplicateMobileDetails(tcFirmfilter, tnEntireFirm);
        }

        /// <summary>
        /// Same parameters as DuplicateMobileDetails, but a different service operation.
        /// </summary>
        public Model.clsZipFile DuplicateEmailDetails(string tcFirmfilter, int tnEntireFirm)
        {
            return base.Channel.DuplicateEmailDetails(tcFirmfilter, tnEntireFirm);
        }

        /// <summary>
        /// Parameterless and independent of GetFirmList.
        /// </summary>
        public Model.clsZipFile FirmDetails()
        {
            return base.Channel.FirmDetails();
        }

        /// <summary>
        /// The date pair is forwarded with no ordering check.
        /// </summary>
        public Model.clsZipFile getHRRTReport(System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            return base.Channel.getHRRTReport(tdStartdate, tdEnddate);
        }

        /// <summary>
        /// RoleButton is an out list that comes after the input, and it is filled from the same
        /// reply as the zip. GetClientRiskTemplate and GetTemplateCode return a RoleButton list the
        /// same way.
        /// </summary>
        public Model.clsZipFile SpanIntCalFillDetails(string tcOptionType, out List<string> RoleButton)
        {
            return base.Channel.SpanIntCalFillDetails(tcOptionType, out RoleButton);

        }

        /// <summary>
        /// CsvFileName is an out string, set only when the call returns normally. tcFirmFilter and
        /// tcClientfilter are the last two strings, in that order.
        /// </summary>
        public Model.clsZipFile Arbitrageinterest(out string CsvFileName, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, string tcFirmFilter, string tcClientfilter)
        {
            return base.Channel.Arbitrageinterest(out CsvFileName, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tcFirmFilter, tcClientfilter);
        }

        /// <summary>
        /// Shares the Robrokmth parameter list.
        /// </summary>
        public Model.clsZipFile getInstturnbrokerage(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice)
        {
            return base.Channel.getInstturnbrokerage(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }

        /// <summary>
        /// RecordNum is nullable and is forwarded as is, so a null reaches the service as null
        /// rather than a default number. count and RoleButton are both out values from the one
        /// reply.
        /// </summary>
        public clsZipFile GetClientRiskTemplate(out int count, int? RecordNum, bool AllRecords, out List<string> RoleButton)
        {
            return base.Channel.GetClientRiskTemplate(out count, RecordNum, AllRecords, out RoleButton);
        }

        /// <summary>
        /// Parameterless; each call is a fresh round trip.
        /// </summary>
        public clsZipFile GetMarginType()
        {
            return base.Channel.GetMarginType();
        }

        /// <summary>
        /// Parameterless; each call is a fresh round trip.
        /// </summary>
        public clsZipFile GetRiskID()
        {
            return base.Channel.GetRiskID();
        }

        /// <summary>
        /// After the int ID come four strings in a row. Swapping Risktemplatecode,
        /// RiskTemplateDetails, squareofftime or UserAction compiles without error, and the string
        /// result is returned without inspection.
        /// </summary>
        public string SetClientRiskTemplate(int RiskTemplateID, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction)
        {
            return base.Channel.SetClientRiskTemplate(RiskTemplateID, Risktemplatecode, RiskTemplateDetails, squareofftime, UserAction);
        }

        /// <summary>
        /// The only argument is the out RoleButton list, filled together with the returned zip.
        /// </summary>
        public clsZipFile GetTemplateCode(out List<string> RoleButton)
        {
            return base.Channel.GetTemplateCode(out RoleButton);
        }

        /// <summary>
        /// Parameterless; the reply's zip is returned unchanged.
        /// </summary>
        public clsZipFile GetRiskTemplateDetails()
        {
            return base.Channel.GetRiskTemplateDetails();
        }
    }
}
