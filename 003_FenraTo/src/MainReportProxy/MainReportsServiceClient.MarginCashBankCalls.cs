/*
 * Forwards margin-trading, financial-statement, confirmation, old-bill, cash/bank, journal, DPC
 * and client-list requests to a remote MainReportsService through the WCF ClientBase channel. Each
 * method passes its arguments by position, unchanged, to the operation of the same name on
 * base.Channel and returns the service's result. No checking, defaulting or filtering happens
 * here. Most operations return a Model.clsZipFile, and several also return values through out
 * parameters that WCF fills from the reply message. Every call shares the single channel owned by
 * ClientBase, so once that channel faults, later calls on the same client instance fail too.
 */
namespace FenraTo.MainReportProxy {
    using System.Windows;
    using System.Windows.Resources;
    using System.Windows.Media.Animation;
    using System.Windows.Controls;
    using System.Windows.Markup;
    using System.Windows.Controls.Primitives;
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using System.CodeDom.Compiler;
    using Model;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        #region MARGIN TRADING FACILITY REPORT

        /// <summary>
        /// Sends the margin-report settings to the PDF variant of the margin operation and returns
        /// the service's list of strings as received. Its 35 inputs match Marginexcircall's 34
        /// except for reportTypeName, which is added after tnCustomreport, and it has no out
        /// parameters. A caller switching between the two calls must add or drop that argument.
        /// Many neighbouring arguments share a type (int flags, DateTime dates, strings), so
        /// swapping two of them still compiles but sends wrong values. The order must follow the
        /// contract exactly.
        /// </summary>
        public List<string> GetDataMarginexcircallPDF(int tnLatestcircular, DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, DateTime tdTodaydate, DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, DateTime tdMarketdate, DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber) {
            return base.Channel.GetDataMarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
        }
        
        /// <summary>
        /// Returns three extra results through vXmlFileName, ClientDet and loCompanyDetails, which
        /// WCF assigns from the reply. If the call throws, this call assigns none of them. Both the
        /// return value and ClientDet are clsZipFile, so callers must keep track of which variable
        /// holds which payload. The inputs are the PDF variant's list without reportTypeName.
        /// </summary>
        public Model.clsZipFile Marginexcircall(out List<string> vXmlFileName, out Model.clsZipFile ClientDet, out string loCompanyDetails, int tnLatestcircular, DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, DateTime tdTodaydate, DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, DateTime tdMarketdate, DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber) {
            return base.Channel.Marginexcircall(out vXmlFileName, out ClientDet, out loCompanyDetails, tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
        }
        
        /// <summary>
        /// Takes only a transaction date, unlike the other margin calls, so no client, segment or
        /// exchange filter reaches the service through this call.
        /// </summary>
        public Model.clsZipFile GetMarginEmailDetails(DateTime tdTransDate) {
            return base.Channel.GetMarginEmailDetails(tdTransDate);
        }
        
        /// <summary>
        /// tcCsvfile comes back as an out string beside the zip result. tnDatasessionid, tcBackend
        /// and tcFilepath are sent exactly as the caller supplies them, and this method does not
        /// check or adjust them. Five DateTime arguments sit together here, so their order must
        /// match the contract; a swap compiles silently.
        /// </summary>
        public Model.clsZipFile Margincsvexport(out string tcCsvfile, int tnDatasessionid, string tcBackend, DateTime tdEnddate, DateTime tdTodaydate, DateTime tdBentopooldate, DateTime tdMarketdate, DateTime tdVardate, string tcFilepath, int tnScripvarmargin) {
            return base.Channel.Margincsvexport(out tcCsvfile, tnDatasessionid, tcBackend, tdEnddate, tdTodaydate, tdBentopooldate, tdMarketdate, tdVardate, tcFilepath, tnScripvarmargin);
        }
        
        /// <summary>
        /// Takes tnAngleNumber in the third position, where the neighbouring margin calls take
        /// tnAngleselection. It is sent in the same slot the contract declares, after the two
        /// dates.
        /// </summary>
        public Model.clsZipFile MarginClientList(DateTime tdTodaydate, DateTime tdTranlessdate, int tnAngleNumber, string tcClientfilter, string tcClientNameFilter, int tnExcludeeconfirm, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, DateTime tdVardate, int tnSegment) {
            return base.Channel.MarginClientList(tdTodaydate, tdTranlessdate, tnAngleNumber, tcClientfilter, tcClientNameFilter, tnExcludeeconfirm, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment);
        }
        
        /// <summary>
        /// ExistingZipFileName and tcFilepath are plain strings passed through as given.
        /// tdTransactiondate and tdTranlessdate lead the list in that order, and tdVardate comes
        /// near the end, just before tnSegment.
        /// </summary>
        public Model.clsZipFile Marginclientdigitallist(DateTime tdTransactiondate, DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, DateTime tdVardate, int tnSegment) {
            return base.Channel.Marginclientdigitallist(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment);
        }

        /// <summary>
        /// Takes no inputs. DownLoadLocation is set from the service reply, in addition to the zip
        /// payload returned.
        /// </summary>
        public Model.clsZipFile MarginStatusDeclarationDet(out string DownLoadLocation) {
            return base.Channel.MarginStatusDeclarationDet(out DownLoadLocation);
        }
        #endregion

        #region Financial Statement 

        #region FinFilter

        /// <summary>
        /// Besides the selection data, returns two string indicators through out parameters, in the
        /// fixed order Dr then Cr. Both are strings, so a caller that swaps the variables gets no
        /// compile error.
        /// </summary>
        public Model.clsZipFile getSelectionDetails(out string lcDrColorIndicator, out string lcCrColorIndicator)
        {
            return base.Channel.getSelectionDetails(out lcDrColorIndicator, out lcCrColorIndicator);
        }

        /// <summary>
        /// Keyed by OptName alone. It differs from getSelectionDetails above, which takes no key
        /// and also returns the two indicators.
        /// </summary>
        public Model.clsZipFile getSelctDetails(string OptName)
        {
            return base.Channel.getSelctDetails(OptName);
        }

        /// <summary>
        /// Takes no arguments; the print-oriented selection data comes back entirely inside the zip
        /// payload.
        /// </summary>
        public Model.clsZipFile getSelectionDetailsForPrint()
        {
            return base.Channel.getSelectionDetailsForPrint();
        }

        public Model.clsZipFile getAccounts()
        {
            return base.Channel.getAccounts();
        }

        public Model.clsZipFile getAccountsAccCriteria(string strQuery)
        {
            return base.Channel.getAccountsAccCriteria(strQuery);
        }

        #endregion FinFilter

        #region FinStatement

        /// <summary>
        /// Carries its filters in two model objects plus IsLedgerTableUsed, whereas
        /// getFinancialStatementGrid below takes every filter as a separate scalar. WCF serializes
        /// the objects when the call is made, so changes the caller makes to them afterwards do not
        /// reach the service.
        /// </summary>
        public Model.clsZipFile getFinanceGrid(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinancialGridFilter, bool IsLedgerTableUsed)
        {
            return base.Channel.getFinanceGrid(objFinanceFilterCriteria, objFinancialGridFilter, IsLedgerTableUsed);
        }

        /// <summary>
        /// Takes eighteen positional arguments, mostly int flags and strings, several of the same
        /// type side by side. Reordering them while editing compiles but sends values to the wrong
        /// parameters on the service.
        /// </summary>
        public Model.clsZipFile getFinancialStatementGrid(DateTime tdStartdate, DateTime tdEnddate,int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, int tnParticularexchange, string tcExchangecode, int tnParticularbranch, string tcBranchcode, string tcFirmFilter, int tnEconfirmFlag, int tnPrintacctwithouttran)
        {
            return base.Channel.getFinancialStatementGrid(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tnParticularexchange, tcExchangecode, tnParticularbranch, tcBranchcode, tcFirmFilter, tnEconfirmFlag, tnPrintacctwithouttran);
        }

        /// <summary>
        /// Takes six arguments in the order angle selection, session id, tcDbfalias, main string,
        /// sub string, backend. getClientlisttable below uses the same order but adds OrderCriteria
        /// in the middle.
        /// </summary>
        public Model.clsZipFile getClientSubInfo(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcBackend)
        {
            return base.Channel.getClientSubInfo(tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcBackend);
        }

        public Model.clsZipFile getFirmNumbersAccCode(string ClientCode)
        {
            return base.Channel.getFirmNumbersAccCode(ClientCode);
        }

        public Model.clsZipFile getFinalSumAccCriteria(string strQuery)
        {
            return base.Channel.getFinalSumAccCriteria(strQuery);
        }

        public Model.clsZipFile getFirmWithoutCurrent()
        {
            return base.Channel.getFirmWithoutCurrent();
        }

        /// <summary>
        /// OrderCriteria sits between tcDbfalias and tcMainstring, not at the end. All four are
        /// strings, so a misplaced argument would still compile.
        /// </summary>
        public Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria , string tcMainstring, string tcSubstring, string tcBackend)
        {
            return base.Channel.getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring,tcBackend);
        }

        /// <summary>
        /// Takes the same three model objects as getDOSFinConfirm, plus a leading tnAngleselection.
        /// Here the objects come in the order file details, grid filter, filter criteria, unlike
        /// getFinanceGrid, which puts the filter criteria first. The types differ, so the compiler
        /// rejects a misordering here.
        /// </summary>
        public Model.clsZipFile getClientListDOS(int tnAngleselection, string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria)
        {
            return base.Channel.getClientListDOS(tnAngleselection, tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
        }

        public Model.clsZipFile getDOSFinConfirm(string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria)
        {
            return base.Channel.getDOSFinConfirm(tcMainstring,objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
        }

        /// <summary>
        /// Sends a client code, the filter criteria, a list of firms and a start date. The whole
        /// firm list is serialized into the request as the caller built it, and no default list is
        /// substituted here.
        /// </summary>
        public Model.clsZipFile getOpeningBalance(int tnAngleselection, Model.FinanceFilterCriteria objFinanceFilterCriteria, string _ClientCode, List<Model.AllCompanies> listFirmsWithoutCurrent,DateTime _StartDate)
        {
            return base.Channel.getOpeningBalance(tnAngleselection, objFinanceFilterCriteria, _ClientCode,listFirmsWithoutCurrent,_StartDate);
        }




        /// <summary>
        /// Returns nothing to the caller, so any outcome the service produces for the e-mail is not
        /// surfaced through this method.
        /// </summary>
        public void SendEmail(Model.EmailParameter _EmailParam)
        {
            base.Channel.SendEmail( _EmailParam);
        }

        /// <summary>
        /// Returns a plain string rather than a zip payload. It takes the same two model types as
        /// getFinanceGrid, with the grid filter named objFinanceGridCriteria here.
        /// </summary>
        public string GetFinancialReportName(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria)
        {
            return base.Channel.GetFinancialReportName(objFinanceFilterCriteria, objFinanceGridCriteria);
        }
        #endregion

        #region Confirmations

        /// <summary>
        /// ClientCode is passed separately from the two criteria objects. GetConfirmReportName
        /// below takes only the NotionalPrfLossFilterCriteria object, so a report name can be
        /// fetched without giving a client.
        /// </summary>
        public Model.clsZipFile getConfirmStatementDosFile(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, Model.ConfirmStateFilterCriteria objConfirmStateFilterCriteria)
        {
            return base.Channel.getConfirmStatementDosFile(ClientCode, objNotionalPrfLossFilterCriteria, objConfirmStateFilterCriteria);
        }

        public string GetConfirmReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss)
        {
            return base.Channel.GetConfirmReportName(objNotionalProfitLoss);
        }

        #endregion

        #region Old Bills

        #region Old Bill Filter

        /// <summary>
        /// Five out values come back with the zip result: two doubles, BillZoomTotalNet as a
        /// string, BookTypeName and SettlementDate. Callers therefore receive the net total as
        /// text, while the Dr and Cr totals are numeric. tlJustdownload and tlFullscripname are
        /// bools, whereas most flags in this call are ints.
        /// </summary>
        public Model.clsZipFile getoleBilldisplay(out double BillZoomTotalDr, out double BillZoomTotalCr, out string BillZoomTotalNet , out string BookTypeName, out System.DateTime SettlementDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, int tnIgnoreexchange, bool tlJustdownload, bool tlFullscripname, string tcClientcode, string tcOperationtype, string tcFirmValue)
        {
            return base.Channel.getoleBilldisplay(out BillZoomTotalDr, out BillZoomTotalCr, out BillZoomTotalNet, out BookTypeName, out SettlementDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tnIgnoreexchange, tlJustdownload, tlFullscripname, tcClientcode, tcOperationtype, tcFirmValue);
        }
        #endregion
        #endregion
        #endregion

        #region CPA MODULES

        #region InstructionGeneration Screen

        /// <summary>
        /// lcFilter is the only input. Whatever filtering it expresses is applied by the service,
        /// not in this method.
        /// </summary>
        public Model.clsZipFile ClientListDet(string lcFilter)
        {
            return base.Channel.ClientListDet(lcFilter);

        }

        public Model.clsZipFile DPIDMasterDet()
        {
            return base.Channel.DPIDMasterDet();
        }

        public Model.clsZipFile BranchMaster()
        {
            return base.Channel.BranchMaster();
        }

        public Model.clsZipFile StockRegLoadData()
        {
            return base.Channel.StockRegLoadData();
        }

        /// <summary>
        /// POAinTransitValue comes back as an out bool alongside the zip result. The
        /// POAStockinTransit object is serialized at call time.
        /// </summary>
        public Model.clsZipFile SetPOATransit(out bool POAinTransitValue, Model.POAStockinTransit poaStockintransit)
        {
            return base.Channel.SetPOATransit(out POAinTransitValue, poaStockintransit);
        }

        /// <summary>
        /// Three inputs: tcExchgroupvallan, tcClientfilter and tdTransactiondate. The two strings
        /// sit next to each other, so their order must match the contract.
        /// </summary>
        public Model.clsZipFile Basket(string tcExchgroupvallan, string tcClientfilter, DateTime tdTransactiondate)
        {
            return base.Channel.Basket(tcExchgroupvallan, tcClientfilter, tdTransactiondate);
        }

        /// <summary>
        /// p_OutputType is set by the service as an out string, as in most getDos* calls here.
        /// tcFilename and tcfilename1 are separate string arguments that differ only by suffix, so
        /// swapping them compiles but sends each to the other's parameter.
        /// </summary>
        public Model.clsZipFile getDosBasket(out string p_OutputType, string tcFilename, DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename1, string OptionType)
        {
            return base.Channel.getDosBasket(out p_OutputType, tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename1, OptionType);
        }

        #endregion

        #region Daily Transaction
        /// <summary>
        /// Takes a transaction date and Optiontyp; any choice among transaction kinds happens on
        /// the service from Optiontyp.
        /// </summary>
        public Model.clsZipFile getTransactionDetails(DateTime tdTransactiondate, string Optiontyp)
        {
            return base.Channel.getTransactionDetails(tdTransactiondate, Optiontyp);
        }

        /// <summary>
        /// Mixes scalar filters with a SauRegParam object at the end. tlIgnoreDate is a bool while
        /// the tnIgnore* flags are ints, and tcselection is an int despite its prefix, so values
        /// must be supplied by type as declared.
        /// </summary>
        public Model.clsZipFile getSaudaregisterRefresh(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, DateTime tdTransactiondate, string Option, int tnZeroBrokerage, DateTime DtStartDate, DateTime DtEndDate, bool tlIgnoreDate, int tcselection, int tnIgnoreLMS, int tnIgnoreNRI, int tnIgnoreSEBIMTF, Model.SauRegParam _SauRegParam)
        {
            return base.Channel.getSaudaregisterRefresh(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, Option, tnZeroBrokerage, DtStartDate, DtEndDate, tlIgnoreDate, tcselection, tnIgnoreLMS, tnIgnoreNRI, tnIgnoreSEBIMTF, _SauRegParam);
        }

        /// <summary>
        /// Takes the settlement and transaction-type strings, a date range, the scrip and client
        /// filters, and IsZoom. getDosDematregister below keeps this relative order but inserts
        /// output arguments.
        /// </summary>
        public Model.clsZipFile getDematregister(string tcSettlementfilter, string tcTransactiontype, DateTime tdStartdate, DateTime tdEnddate, string tcScripfilter, string tcClientfilter, bool IsZoom)
        {
            return base.Channel.getDematregister(tcSettlementfilter, tcTransactiontype, tdStartdate, tdEnddate, tcScripfilter, tcClientfilter, IsZoom);
        }

        /// <summary>
        /// Adds tdTransactiondate before the date range, and tnFileType, tncopies, tcfilename and
        /// OptionType before the filters, compared with getDematregister. The result is three
        /// DateTimes in a row, where a swap compiles silently. p_OutputType is returned through
        /// out.
        /// </summary>
        public Model.clsZipFile getDosDematregister(out string p_OutputType, string tcSettlementfilter, string tcTransactiontype, DateTime tdTransactiondate, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom)
        {
            return base.Channel.getDosDematregister(out p_OutputType, tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, tcClientfilter, IsZoom);
        }

        /// <summary>
        /// The settlement list is serialized whole into the request, along with the start date,
        /// angle selection and transaction type.
        /// </summary>
        public Model.clsZipFile getBrokerage(List<Model.getSettlementMaster> _Settlement, DateTime tdStartdate, int tnAngleselection, string tcTransactiontype)
        {
            return base.Channel.getBrokerage(_Settlement, tdStartdate, tnAngleselection, tcTransactiontype);
        }

        /// <summary>
        /// Shares its out parameter and first ten inputs with getDailyTransactionDos below. It ends
        /// with tnZeroBrokerage and tnOnlyError, where that call ends with a start and end date.
        /// </summary>
        public Model.clsZipFile getDosSaudaregister(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage,int tnOnlyError)
        {
            return base.Channel.getDosSaudaregister(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, tnOnlyError);
        }

        /// <summary>
        /// Same leading arguments as getDosSaudaregister, then DtStartDate and DtEndDate. The
        /// trailing dates must come in that order, since both are DateTime.
        /// </summary>
        public Model.clsZipFile getDailyTransactionDos(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename , string OptionType, DateTime DtStartDate, DateTime DtEndDate)
        {
            return base.Channel.getDailyTransactionDos(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
        }
  
        /// <summary>
        /// Takes no arguments and returns the service's string result directly.
        /// </summary>
        public string LDSave_DematPenToInProc()
        {
            return base.Channel.LDSave_DematPenToInProc();
        }


        #endregion

        #region CashBank Statment
        public Model.clsZipFile getCashBankStatDetail(string PreFinancialYear)
        {
            return base.Channel.getCashBankStatDetail(PreFinancialYear);
        }

        /// <summary>
        /// tnOpeningbalance is a double supplied by the caller, and this method does not compute
        /// it. getDosCBankStatement below inserts tcBankName right after it and adds output
        /// arguments before PreFinancialYear.
        /// </summary>
        public Model.clsZipFile getCashBankStatRefresh(string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, double tnOpeningbalance , string OptionTyp, string PreFinancialYear)
        {
            return base.Channel.getCashBankStatRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, OptionTyp, PreFinancialYear);
        }

        /// <summary>
        /// p_OutputType is returned through out. tcFirmname and tcfilename are adjacent strings
        /// near the end, before PreFinancialYear.
        /// </summary>
        public Model.clsZipFile getDosCBankStatement(out string p_OutputType, string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, double tnOpeningbalance, string tcBankName,string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear)
        {
            return base.Channel.getDosCBankStatement(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
        }
        #endregion

        #region BankReconsiliation
        public Model.clsZipFile getBankRecoClient(string PreFinancialYear)
        {
            return base.Channel.getBankRecoClient(PreFinancialYear);
        }

        /// <summary>
        /// tnRecomade and tnUsevaluedate are int flags separated by PreFinancialYear, so their
        /// positions matter even though they share a type.
        /// </summary>
        public Model.clsZipFile getBankreco(string tcBankcode, DateTime tdOpendate, int tnRecomade, string PreFinancialYear, int tnUsevaluedate)
        {
            return base.Channel.getBankreco(tcBankcode, tdOpendate, tnRecomade, PreFinancialYear, tnUsevaluedate);
        }

        /// <summary>
        /// gcSetupDate and gcSetupTime are adjacent bools, so swapping them compiles but inverts
        /// the two settings on the service.
        /// </summary>
        public Model.clsZipFile getDosBankreco(out string p_OutputType, string tcBankcode, string tcBankName, DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear)
        {
            return base.Channel.getDosBankreco(out p_OutputType, tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear);
        }

        /// <summary>
        /// Takes the client angle selection, an option name and the financial-year string.
        /// </summary>
        public Model.clsZipFile getCashBankRegi(int tnClientAngleselection, string OptionName, string PreFinancialYear)
        {
            return base.Channel.getCashBankRegi(tnClientAngleselection, OptionName, PreFinancialYear);
        }
        #endregion

        #region Cashbooks Reports
        /// <summary>
        /// Returns p_OutputType through out, whereas getcashbankDos below takes a p_OutputType as
        /// an ordinary input string. The financial-year argument here is named tcPreFinYear but is
        /// sent in the same final position.
        /// </summary>
        public Model.clsZipFile getcashbankdetails(out string p_OutputType, string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string  tcPreFinYear)
        {
            return base.Channel.getcashbankdetails(out p_OutputType, tcCashbankcode , tdStartdate , tdEnddate , tnParticularexchange , tcExchangecode , tnEntirebranch , tcBranchcode , tnProductcode , tnEntireZone , tcZonefilter , tnEntireregion , tcRegionfilter , p_XmlFileName , lcDosFileName , tnCopies , ctxtFileName, tncopgReportoutput, tcPreFinYear);
        }

        /// <summary>
        /// Takes twenty-four inputs, none of them out. p_OutputType, p_XmlFileName and
        /// lcDosFileName are consecutive strings, and the zone and region flag/filter pairs
        /// alternate int and string. Order must follow the contract exactly.
        /// </summary>
        public Model.clsZipFile getcashbankDos(string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName,int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch , string TelnoFen,int tnEntFirm, string Firmname , int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp , string PreFinancialYear)
        {
            return base.Channel.getcashbankDos(tcCashbankcode, tdStartdate , tdEnddate , tnParticularexchange , tcExchangecode , tcBranchcode , tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName , tncopgReportoutput , tnEntireexchange , tnEntirebranch , TelnoFen , tnEntFirm , Firmname , tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter,tcproductDisp, PreFinancialYear);
        }

        /// <summary>
        /// Returns a string and also sets LcFileNamePath through out. The four narration strings
        /// sit side by side between ccboCbcode and NPRODUCTCODE. UpdateProcessCashbankLog below
        /// takes the same list without ccboCbcode and RevDtEntDt.
        /// </summary>
        public string UpdateProcessGrid( out string LcFileNamePath, List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string ccboCbcode, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, bool RevDtEntDt, List<Model.getSeriesmaster> PickupSearies)
        {
            return base.Channel.UpdateProcessGrid(out LcFileNamePath, selectItem, BancrecoYN, nchkEntNarr, ccboCbcode, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, RevDtEntDt, PickupSearies );
        }
        #endregion

        #region Bankreco Summary
        /// <summary>
        /// p_OutputType is returned through out. tnDaytodaypledge, tcCommodityfirmnumber,
        /// PreFinancialYear and tnMg13varfile close the list in that order.
        /// </summary>
        public Model.clsZipFile getDosBankrecoSummary(out string p_OutputType, DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge , string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile)
        {
            return base.Channel.getDosBankrecoSummary(out p_OutputType, tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
        }

        /// <summary>
        /// Two file names come back through out parameters, and all inputs travel inside the
        /// ModBankSumParamSC object.
        /// </summary>
        public Model.clsZipFile getBankrecoSummaryDetails(out string cFileName1, out string cFilefinalsegregationalloc, Model.ModBankSumParamSC _Param)
        {
            return base.Channel.getBankrecoSummaryDetails(out cFileName1, out cFilefinalsegregationalloc, _Param);
        }

        /// <summary>
        /// The out parameter vFileDetail comes last here, after the six inputs, unlike the other
        /// calls in this client, which put out parameters first.
        /// </summary>
        public Model.clsZipFile ExportExcBankAccBal(DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode, out Model.clsZipFile vFileDetail)
        {
            return base.Channel.ExportExcBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode, out vFileDetail);
        }
        #endregion

        #region Save Active Flag

        /// <summary>
        /// tcOption is the only input; the financial-year data comes back in the zip payload.
        /// </summary>
        public Model.clsZipFile getPreFinancialYear(string tcOption)
        {
            return base.Channel.getPreFinancialYear(tcOption);
        }

        /// <summary>
        /// Sends a single file name and returns the service's string reply.
        /// </summary>
        public string SaveActiveflag(string lcFileName)
        {
            return base.Channel.SaveActiveflag(lcFileName);
        }

        #endregion

        #region Roles Details

        /// <summary>
        /// The three role strings are sent in add, edit, delete order and the service's list of
        /// strings is returned as received.
        /// </summary>
        public List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole)
        {
            return base.Channel.GetRolesDetails(AddRole, EditRole, DeleteRole);
        }

        #endregion

        #region Cashbank LOG Register

        /// <summary>
        /// Takes no arguments; the register's setup data comes back in the zip payload.
        /// </summary>
        public Model.clsZipFile getCashBankLOGRegiDeatils()
        {
            return base.Channel.getCashBankLOGRegiDeatils();
        }

        /// <summary>
        /// Uses the same leading arguments as getcashbankdetails without its out parameter and
        /// output-file arguments. tnAngleselection is added just before PreFinancialYear.
        /// </summary>
        public Model.clsZipFile getCashCankLOGregRefresh( string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnAngleselection, string PreFinancialYear)
        {
            return base.Channel.getCashCankLOGregRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnAngleselection , PreFinancialYear);
        }

        /// <summary>
        /// Returns a string and also sets LcFileNamePath through out, with four adjacent narration
        /// strings whose order must match the contract.
        /// </summary>
        public string UpdateProcessCashbankLog(out string LcFileNamePath, List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, List<Model.getSeriesmaster> PickupSearies)
        {
            return base.Channel.UpdateProcessCashbankLog(out LcFileNamePath, selectItem, BancrecoYN, nchkEntNarr, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, PickupSearies);
        }

        /// <summary>
        /// p_OutputType is returned through out. tncopgReportoutput, tnFileType and tncopies are
        /// three adjacent ints after the region filter, so a swap compiles silently.
        /// </summary>
        public Model.clsZipFile getCashBankLOGReport(out string p_OutputType, string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename , string PreFinancialYear)
        {
            return base.Channel.getCashBankLOGReport(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
        }
        
        #endregion

        #region JournalRegister

        /// <summary>
        /// Here the out parameter RoleButton follows the input tcOptionType rather than preceding
        /// it. It returns a list of strings next to the zip payload.
        /// </summary>
        public Model.clsZipFile getJournalRegister(string tcOptionType, out System.Collections.Generic.List<string> RoleButton)
        {
            return base.Channel.getJournalRegister(tcOptionType, out  RoleButton);
        }

        /// <summary>
        /// tcMainstring is the only input for the series lookup.
        /// </summary>
        public Model.clsZipFile getJVSeries(string tcMainstring)
        {
            return base.Channel.getJVSeries(tcMainstring);
        }

        /// <summary>
        /// Takes sixteen inputs ending with tcFirmfilter and PreFinancialYear.
        /// getDosReportJournalvoucher below inserts five output arguments between those two.
        /// </summary>
        public Model.clsZipFile getJournalvoucherRefresh(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter , string PreFinancialYear)
        {
            return base.Channel.getJournalvoucherRefresh(tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion , tcRegionfilter, tcFirmfilter, PreFinancialYear);
        }

        /// <summary>
        /// Adds tncopgReportoutput, tnFileType, tncopies, tcFirmname and tcfilename between
        /// tcFirmfilter and PreFinancialYear, and returns p_OutputType through out.
        /// </summary>
        public Model.clsZipFile getDosReportJournalvoucher(out string p_OutputType, string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear)
        {
            return base.Channel.getDosReportJournalvoucher(out p_OutputType, tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
        }
        #endregion

        #region CashbankCheckerMaker

        /// <summary>
        /// Takes no arguments and returns the screen's initial data as a zip payload.
        /// </summary>
        public Model.clsZipFile getCashBankChkrMakerDeatils()
        {
            return base.Channel.getCashBankChkrMakerDeatils();
        }

        /// <summary>
        /// Takes the date range, exchange, branch, product, zone and region filters, then
        /// PreFinancialYear. The Dos variant below keeps this order and inserts output arguments
        /// before the last string.
        /// </summary>
        public Model.clsZipFile getCashbankcheckermakerRefresh(DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter , string PreFinancialYear)
        {
            return base.Channel.getCashbankcheckermakerRefresh(tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter , PreFinancialYear);
        }

        /// <summary>
        /// Adds tnFileType, tncopies, tcfilename and tcVouchertyp before PreFinancialYear, and
        /// returns p_OutputType through out.
        /// </summary>
        public Model.clsZipFile getDosCashbankcheckermaker(out string p_OutputType, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVouchertyp , string PreFinancialYear)
        {
            return base.Channel.getDosCashbankcheckermaker(out p_OutputType, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVouchertyp, PreFinancialYear);
        }
        #endregion

        #endregion

        #region DPC

        /// <summary>
        /// BadFile is returned as an out clsZipFile beside the string result.
        /// </summary>
        public string ImportDPCDetails(out Model.clsZipFile BadFile, string tcFilename, string tcOptionName, string tcExch, DateTime tdDateTime, string tcMainFileName)
        {
            // Stores the service's reply in lcResult, then returns it unchanged.
            string lcResult = base.Channel.ImportDPCDetails(out BadFile, tcFilename, tcOptionName, tcExch, tdDateTime, tcMainFileName);

            return lcResult;
        }

        /// <summary>
        /// Two file names, cFileName and CsvFileName, come back through out. tnCreditInterest,
        /// tnExcludefo and tnSetoff are consecutive ints after tnDatasessionid, so a swap compiles
        /// silently.
        /// </summary>
        public Model.clsZipFile ClientWiseDPCDetails(out string cFileName, out string CsvFileName, DateTime tdStartdate, DateTime tdEnddate, int tnDatasessionid, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, int tnChargeabove)
        {
            return base.Channel.ClientWiseDPCDetails(out cFileName, out CsvFileName, tdStartdate, tdEnddate, tnDatasessionid,tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove);
        }
        #endregion
        #region Common Account

        #region client filter & Firm Numbers
        public Model.clsZipFile getClientList()
        {
            // Stores the reply in lorzFile, then returns it unchanged.
            var lorzFile = base.Channel.getClientList();

            return lorzFile;
        }

        #endregion
        #endregion
    }
}
