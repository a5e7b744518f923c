/*
 * Forwards each call unchanged to the DayToDayService contract through the WCF channel held by
 * ClientBase<DayToDayService>, so every method is a one-line synchronous pass-through with no
 * local logic, caching or validation. Arguments reach the channel in the order they arrive. Out
 * parameters are filled from the service reply, and the result, most often a Model.clsZipFile, is
 * returned as received. All methods share this instance's single Channel, so a communication
 * failure that faults it makes later calls on the same instance throw until a new client is
 * created. Because the class also implements DayToDayService, each signature must stay identical
 * to the contract's.
 */
namespace FenraTo.DayToDayProxy {


    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Two DateTime values lead and four narration strings sit side by side, so swapping any of
        /// these pairs still compiles yet sends the wrong values; the channel receives them
        /// strictly in this order.
        /// </summary>
        public Model.clsZipFile payautoSave(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string tcXmlFile, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, bool tlAutoBankpickup, int tnRtgsgeneratechequeno, string tcCliTransferfile, int tnProducbreakup, int tnPaymentpurpose) {
            // ClientBase creates Channel on first access, and the first call on a channel that has
            // not been opened opens it implicitly, so no explicit Open is needed before this line.
            return base.Channel.payautoSave(tdVoucherdate, tdStartdate, tcXmlFile, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tlAutoBankpickup, tnRtgsgeneratechequeno, tcCliTransferfile, tnProducbreakup, tnPaymentpurpose);
        }

        /// <summary>
        /// Sends twenty-eight arguments, five of them DateTime values with no names in the call to
        /// tell them apart. A reordering here compiles cleanly but shifts every later date, so keep
        /// this list in step with the contract. The string reply is returned as is.
        /// </summary>
        public string getExportBonusalloc(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, System.DateTime tdTransactiondate, System.DateTime tdDematdate, string tcNewScripcode, string tcNewScripname, string tcNewIsincode, string strOption, double tnBonusRate, bool tblAllocatebyqty, bool tlPOAstock, bool tlOnlyPOA, string tcPOABooktypecode, System.DateTime tdEntrydate, int tnStartratio, int tnEndratio, int tnAvoidfraction, int tnOpenSettlement, System.DateTime tdPOADate, int tnFundedstock, string tcFundedstockExch, string tcFundedstockBooktype, int tnFundedstockVallan) {
            return base.Channel.getExportBonusalloc(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode, tdTransactiondate, tdDematdate, tcNewScripcode, tcNewScripname, tcNewIsincode, strOption, tnBonusRate, tblAllocatebyqty, tlPOAstock, tlOnlyPOA, tcPOABooktypecode, tdEntrydate, tnStartratio, tnEndratio, tnAvoidfraction, tnOpenSettlement, tdPOADate, tnFundedstock, tcFundedstockExch, tcFundedstockBooktype, tnFundedstockVallan);
        }

        /// <summary>
        /// The two lists, mList and mScriplist, are handed to the channel as they stand, with no
        /// null or empty check here. The adjacent ints tnStartratio and tnEndration are easy to
        /// swap unnoticed.
        /// </summary>
        public Model.clsZipFile getdetforBonusalloc(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcExchange, string tcBooktypecode, int tnSettlement, string tcscripcode, int tnStartratio, int tnEndration, System.DateTime tdUptodt, int tnAvoidfraction, string strOption, bool tlAllocatebyqty, bool tlPoastock, int tnPoolaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, System.Collections.Generic.List<Model.ScripDataSC> mScriplist, bool tbOnlyPOA, int tnAngleselection, bool tlOnlyPool) {
            return base.Channel.getdetforBonusalloc(mList, tcExchange, tcBooktypecode, tnSettlement, tcscripcode, tnStartratio, tnEndration, tdUptodt, tnAvoidfraction, strOption, tlAllocatebyqty, tlPoastock, tnPoolaccount, tdStartdate, tdEnddate, mScriplist, tbOnlyPOA, tnAngleselection, tlOnlyPool);
        }

        /// <summary>
        /// The six arguments go straight through, and the clsZipFile comes back without being
        /// unpacked or inspected.
        /// </summary>
        public Model.clsZipFile getLiquidbees(string tcXmlfilename, string tcExchange, string tcBooktypecode, int tnSettlement, string tcScripcode, System.DateTime tdUptodt) {
            return base.Channel.getLiquidbees(tcXmlfilename, tcExchange, tcBooktypecode, tnSettlement, tcScripcode, tdUptodt);
        }

        /// <summary>
        /// Its first seven parameters match those of getExportBonusalloc in name, type and order,
        /// so values gathered for that call can be reused positionally here.
        /// </summary>
        public string saveliquidbeesalloc(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode) {
            return base.Channel.saveliquidbeesalloc(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode);
        }

        /// <summary>
        /// All three inputs are strings, so the isin, client and scrip order is the only thing
        /// keeping them apart; the compiler cannot catch a swap.
        /// </summary>
        public string checkisin(string tcisincode, string tcClientcode, string tcScripcode) {
            return base.Channel.checkisin(tcisincode, tcClientcode, tcScripcode);
        }

        /// <summary>
        /// Sends an empty request, so whatever comes back is decided entirely by the service.
        /// </summary>
        public Model.clsZipFile getMasterdetforBonusalloc() {
            return base.Channel.getMasterdetforBonusalloc();
        }

        /// <summary>
        /// The three out strings come before the single input ClientCode. They are assigned only
        /// from a completed reply, so if the call throws, the caller's variables are not assigned.
        /// </summary>
        public Model.clsZipFile GetBankAccount(out string ClientName, out string PanNo, out string Branchcode, string ClientCode) {
            return base.Channel.GetBankAccount(out ClientName, out PanNo, out Branchcode, ClientCode);
        }

        /// <summary>
        /// Takes ten arguments. NoofRec is a string rather than a number, so any formatting or
        /// parsing of a record count stays with the caller and the service.
        /// </summary>
        public Model.clsZipFile GetReceiptRequest(System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID) {
            return base.Channel.GetReceiptRequest(fromdate, todate, tcReceiptstatus, OptionType, NoofRec, tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID);
        }

        /// <summary>
        /// Has the same (ClientCode, token) shape as getImage, so the two are easy to confuse at a
        /// call site.
        /// </summary>
        public Model.clsZipFile GetClientReceiptRequestDetails(string ClientCode, int token) {
            return base.Channel.GetClientReceiptRequestDetails(ClientCode, token);
        }

        /// <summary>
        /// From and To travel as two adjacent DateTime values, and their order is not checked here.
        /// </summary>
        public Model.clsZipFile GetReceiptRequestInitialData(System.DateTime From, System.DateTime To, string tcReceiptstatus) {
            return base.Channel.GetReceiptRequestInitialData(From, To, tcReceiptstatus);
        }

        /// <summary>
        /// The int the service returns is passed back untouched; the proxy gives it no meaning.
        /// </summary>
        public int SetReceiptRequest(string FileName) {
            return base.Channel.SetReceiptRequest(FileName);
        }

        /// <summary>
        /// Returns nothing, so the caller learns of failure only through an exception raised by the
        /// channel. _RecReq is sent last, after the date range and nUniqAspID.
        /// </summary>
        public void BulkUpdate(string StatusCond, string StatusUpdate, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, System.Collections.Generic.List<Model.ReceiptRequestEntity> _RecReq) {
            base.Channel.BulkUpdate(StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq);
        }

        /// <summary>
        /// Nine arguments pass through, five of them prefixed tcSq or tnSq, and the string reply is
        /// returned unchanged.
        /// </summary>
        public string OTPNonConfSqOffsave(string tcSebimtfxmlfile, string tcProducttype, System.DateTime tdTransactiondate, int tnProductcode, string tcSqExchangecode, string tcSqBooktype, string tcSqBooktypecode, int tnSqSettlement, string tcSqExchangeOperation) {
            return base.Channel.OTPNonConfSqOffsave(tcSebimtfxmlfile, tcProducttype, tdTransactiondate, tnProductcode, tcSqExchangecode, tcSqBooktype, tcSqBooktypecode, tnSqSettlement, tcSqExchangeOperation);
        }

        /// <summary>
        /// Also void, and ends with the same FrmDate, ToDate, nUniqAspID sequence as BulkUpdate.
        /// Here the data comes as an xml file name rather than a list.
        /// </summary>
        public void BulkEditSave(string tcXmlFile, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID) {
            base.Channel.BulkEditSave(tcXmlFile, FrmDate, ToDate, nUniqAspID);
        }

        /// <summary>
        /// Mirrors GetClientReceiptRequestDetails in its parameters but calls a different
        /// operation.
        /// </summary>
        public Model.clsZipFile getImage(string ClientCode, int token) {
            return base.Channel.getImage(ClientCode, token);
        }

        /// <summary>
        /// Unlike SetReceiptRequest, which also takes a single file name, this call returns a
        /// clsZipFile rather than an int.
        /// </summary>
        public Model.clsZipFile ImportUpdate(string FileName) {
            return base.Channel.ImportUpdate(FileName);
        }

        /// <summary>
        /// Takes no arguments; the whole result comes from the service.
        /// </summary>
        public Model.clsZipFile getColCashEquilanDetails() {
            return base.Channel.getColCashEquilanDetails();
        }

        /// <summary>
        /// lcClienCode keeps its spelling from the contract. The five values, one of them an int
        /// product code, go through in order.
        /// </summary>
        public Model.clsZipFile ColCashEquilanGridDetails(string lcClienCode, string lcExchCode, string lcGroupCode, int lnProductCode, string OptionName) {
            return base.Channel.ColCashEquilanGridDetails(lcClienCode, lcExchCode, lcGroupCode, lnProductCode, OptionName);
        }

        /// <summary>
        /// Two strings go out and one string comes back, with no parsing here.
        /// </summary>
        public string UpdCashEquApprl(string CashEqulFile, string OptionName) {
            return base.Channel.UpdCashEquApprl(CashEqulFile, OptionName);
        }

        /// <summary>
        /// The single tcMainstring is forwarded as is.
        /// </summary>
        public Model.clsZipFile getCompanyDetails(string tcMainstring) {
            return base.Channel.getCompanyDetails(tcMainstring);
        }

        /// <summary>
        /// Shares tdTransactiondate, tnAnglselection, tcContractselfilter and the cash and fo
        /// filters with Instexcelreport. That call also inserts tcFamilyfilter between the contract
        /// and cash filters, so the two argument lists do not line up one to one.
        /// </summary>
        public Model.clsZipFile InstXLSGetClient(string tcClientFilter, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcCashclientfilter, string tcfoclientfilter) {
            return base.Channel.InstXLSGetClient(tcClientFilter, tdTransactiondate, tnAnglselection, tcContractselfilter, tcCashclientfilter, tcfoclientfilter);
        }

        /// <summary>
        /// The only call here that returns a List of clsZipFile. tcToEmailId comes last, after the
        /// two bools, rather than next to tcFromEmailId, so mail fields cannot be copied across
        /// positionally.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> Instexcelreport(System.Collections.Generic.List<Model.getFIIXLSClientDetail> vFIISelected, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcFamilyfilter, string tcCashclientfilter, string tcfoclientfilter, string tcFromEmailId, string tcSubject, string tcEmailBody, bool tlSendMail, bool ClubExcel,string tcToEmailId) {
            return base.Channel.Instexcelreport(vFIISelected, tdTransactiondate, tnAnglselection, tcContractselfilter, tcFamilyfilter, tcCashclientfilter, tcfoclientfilter, tcFromEmailId, tcSubject, tcEmailBody, tlSendMail, ClubExcel,tcToEmailId);
        }

        /// <summary>
        /// Both search strings are forwarded in order, and the clsZipFile is returned as received.
        /// </summary>
        public Model.clsZipFile getFIIXLSFamilyMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.getFIIXLSFamilyMaster(lcSearchstring, lcSubString);
        }

        /// <summary>
        /// Takes no input, unlike getSmsClientDtls, which narrows by tcMainString.
        /// </summary>
        public Model.clsZipFile getSmsMasterDtls() {
            return base.Channel.getSmsMasterDtls();
        }

        /// <summary>
        /// tcMainString is sent unaltered, and the result is returned without inspection.
        /// </summary>
        public Model.clsZipFile getSmsClientDtls(string tcMainString) {
            return base.Channel.getSmsClientDtls(tcMainString);
        }

        /// <summary>
        /// Takes twelve arguments, with four adjacent narration strings between the credit account
        /// and tnFilegeneration. Any reordering compiles but mislabels the lines.
        /// </summary>
        public Model.clsZipFile GenerateSmsCharges(System.DateTime tdJournaldate, string tcSpecialjv, string tcSeriescode, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcCreditAccount, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnFilegeneration) {
            return base.Channel.GenerateSmsCharges(tdJournaldate, tcSpecialjv, tcSeriescode, tcExchangecode, tcBooktypecode, tnSettlement, tcCreditAccount, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnFilegeneration);
        }

        /// <summary>
        /// The method name keeps its odd capitalisation because it must match the contract member
        /// exactly.
        /// </summary>
        public Model.clsZipFile GetFirmNUmber() {
            return base.Channel.GetFirmNUmber();
        }

        /// <summary>
        /// The unfiltered form; getNBFCtoSecuritiesDetailsFilter adds a single firm string.
        /// </summary>
        public Model.clsZipFile getNBFCtoSecuritiesDetails() {
            return base.Channel.getNBFCtoSecuritiesDetails();
        }

        public Model.clsZipFile getNBFCtoSecuritiesDetailsFilter(string firm) {
            return base.Channel.getNBFCtoSecuritiesDetailsFilter(firm);
        }

        /// <summary>
        /// Sends a whole ModNBFCtoSecurities object instead of separate fields, so the shape of the
        /// request is set by that model type.
        /// </summary>
        public Model.clsZipFile GetNBFCtoSecurity(Model.ModNBFCtoSecurities nbfc) {
            return base.Channel.GetNBFCtoSecurity(nbfc);
        }

        /// <summary>
        /// Carries thirty-five arguments, the most of any call in this class. Both the icnbfc and
        /// icsecurities groups have voucher series, exchange, voucher number, date, cash bank and
        /// four narration lines, but only the nbfc group has a cheque number and only the
        /// securities group a firm number. Voucher numbers are doubles, while the breakup and
        /// minimum balance are longs.
        /// </summary>
        public string insertNBFCtoSecurity(string icimportfile, string icnbfcfile, string icsecuritiesfile, string icfiledirectory, string icnbfcvoucherseries, string icnbfcexchange, double innbfcvoucherno, System.DateTime idnbfcvoucherdate, string icnbfccashbank, string icnbfcchequenumber, string icnbfcnarrationline1, string icnbfcnarrationline2, string icnbfcnarrationline3, string icnbfcnarrationline4, string icsecuritiesfirmnumber, string icsecuritiesvoucherseries, string icsecuritiesexchange, double insecuritiesvoucherno, System.DateTime idsecuritiesvoucherdate, string icsecuritiescashbank, string icsecuritiesnarrationline1, string icsecuritiesnarrationline2, string icsecuritiesnarrationline3, string icsecuritiesnarrationline4, string icexportbankformat, string icnbfcshortcode, string icnbfcbankaccountnumber, string icnbfcbankbranch, string icsecuritiesbankaccountnumber, string icnbfctransfer, long NNbfcBreakupValue, long NNbfcMinimumBalance, string tcOption, int tnPurpose, int tnautomarkbankreco) {
            return base.Channel.insertNBFCtoSecurity(icimportfile, icnbfcfile, icsecuritiesfile, icfiledirectory, icnbfcvoucherseries, icnbfcexchange, innbfcvoucherno, idnbfcvoucherdate, icnbfccashbank, icnbfcchequenumber, icnbfcnarrationline1, icnbfcnarrationline2, icnbfcnarrationline3, icnbfcnarrationline4, icsecuritiesfirmnumber, icsecuritiesvoucherseries, icsecuritiesexchange, insecuritiesvoucherno, idsecuritiesvoucherdate, icsecuritiescashbank, icsecuritiesnarrationline1, icsecuritiesnarrationline2, icsecuritiesnarrationline3, icsecuritiesnarrationline4, icexportbankformat, icnbfcshortcode, icnbfcbankaccountnumber, icnbfcbankbranch, icsecuritiesbankaccountnumber, icnbfctransfer, NNbfcBreakupValue, NNbfcMinimumBalance, tcOption, tnPurpose, tnautomarkbankreco);
        }
        /// <summary>
        /// Two out values, a string cheque number and a double amount, come before the four inputs,
        /// and all three results arrive in one round trip.
        /// </summary>
        public string GetChequeDD(out string chequeno, out double cashamount, string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno) {
            return base.Channel.GetChequeDD(out chequeno, out cashamount, tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno);
        }

        /// <summary>
        /// The date range comes first, followed by the operator string and the tnEntireOperator
        /// int.
        /// </summary>
        public Model.clsZipFile AuditReceiptRequest(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnEntireOperator) {
            return base.Channel.AuditReceiptRequest(tdStartdate, tdEnddate, tcOperator, tnEntireOperator);
        }

        /// <summary>
        /// Forwards one file name and returns the service's clsZipFile.
        /// </summary>
        public Model.clsZipFile ChangeDeliveryStatus(string FileName) {
            return base.Channel.ChangeDeliveryStatus(FileName);
        }

        /// <summary>
        /// Sends one DateTime and returns the clsZipFile.
        /// </summary>
        public Model.clsZipFile getClientdefaulter(System.DateTime dtTrDate) {
            return base.Channel.getClientdefaulter(dtTrDate);
        }

        /// <summary>
        /// The list of strings is sent whole, in one call, and is not split or deduplicated here.
        /// </summary>
        public string updateDefTag(System.Collections.Generic.List<string> lstDefaulter) {
            return base.Channel.updateDefTag(lstDefaulter);
        }

        /// <summary>
        /// The start and end dates are adjacent DateTime values, so their order is not enforced.
        /// </summary>
        public Model.clsZipFile getShortMarginCli(System.DateTime ldStartDate, System.DateTime ldEndDate) {
            return base.Channel.getShortMarginCli(ldStartDate, ldEndDate);
        }
        /// <summary>
        /// One transaction date in, one clsZipFile out.
        /// </summary>
        public Model.clsZipFile getExchangeOfDate(System.DateTime tdTransactiondate) {
            return base.Channel.getExchangeOfDate(tdTransactiondate);
        }

        /// <summary>
        /// Uses the same out List&lt;string&gt; RoleButton pattern as CheckRole,
        /// CheckRoleOpeningBooks and getCustodialMarkupdetails. The list is filled from the reply,
        /// not built here.
        /// </summary>
        public Model.clsZipFile getDPDetAndFirmNum(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getDPDetAndFirmNum(out RoleButton);
        }

        /// <summary>
        /// tnMarketcap is a double placed last, after the string firm number, and
        /// tnBenapprovedscrips is an int rather than a bool.
        /// </summary>
        public Model.clsZipFile poatonbfcinstruction(System.DateTime tdPoadate, string tcTransfercritieria, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnBenapprovedscrips, string tcBendpid, string tcBendpcode, string tcSecuritiesFirmnumber, double tnMarketcap) {
            return base.Channel.poatonbfcinstruction(tdPoadate, tcTransfercritieria, tdExecutiondate, tcExchangecode, tcBooktypecode, tnSettlement, tnBenapprovedscrips, tcBendpid, tcBendpcode, tcSecuritiesFirmnumber, tnMarketcap);
        }

        /// <summary>
        /// tcIsNegligible is a string, not a bool, and tnToBeHold is a double. tcTransferType comes
        /// after tcSecuritiesFirm here.
        /// </summary>
        public string poatonbfcUpdation(string tcFilePOAtoNBFC, string tcIsNegligible, System.DateTime tdPoadate, string tcExchCode, string tcBookType, int tnVallan, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, string tcTransferType, string tcReasonForTransfer) {
            return base.Channel.poatonbfcUpdation(tcFilePOAtoNBFC, tcIsNegligible, tdPoadate, tcExchCode, tcBookType, tnVallan, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm, tcTransferType, tcReasonForTransfer);
        }
        /// <summary>
        /// Eight arguments, with two DateTime values separated by three strings, pass through in
        /// order.
        /// </summary>
        public Model.clsZipFile poaofftobeninstruction(System.DateTime tdPoadate, string tcDpid, string tcDepository, string tcBackend, System.DateTime tdExecutiondate, string tcBendpid, string tcBendpcode, string tcSecuritiesfirmno) {
            return base.Channel.poaofftobeninstruction(tdPoadate, tcDpid, tcDepository, tcBackend, tdExecutiondate, tcBendpid, tcBendpcode, tcSecuritiesfirmno);
        }

        /// <summary>
        /// Shares most parameters with poatonbfcUpdation, but tcTransferType sits before tdTranDate
        /// instead of near the end, and there is no tcReasonForTransfer. Copying an argument list
        /// between the two needs reordering.
        /// </summary>
        public string poaofftonbfcUpdation(string tcFilePOAOffToNBFC, string tcExchCode, string tcBookType, int tnVallan, string tcTransferType, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm) {
            return base.Channel.poaofftonbfcUpdation(tcFilePOAOffToNBFC, tcExchCode, tcBookType, tnVallan, tcTransferType, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm);
        }

        /// <summary>
        /// The int selection comes before the file name.
        /// </summary>
        public Model.clsZipFile getQuasalixDetails(int tnAngleSelection, string Filename) {
            return base.Channel.getQuasalixDetails(tnAngleSelection, Filename);
        }

        /// <summary>
        /// Passes the Option string and returns whatever clsZipFile the service sends.
        /// </summary>
        public Model.clsZipFile getSetupParameter(string Option) {
            return base.Channel.getSetupParameter(Option);
        }

        /// <summary>
        /// previuosDate keeps its spelling because it is only a parameter name passed positionally.
        /// </summary>
        public Model.clsZipFile RefreshOfflineData(System.DateTime previuosDate) {
            return base.Channel.RefreshOfflineData(previuosDate);
        }

        /// <summary>
        /// Sends a single form object together with a list of grid rows, and returns a string.
        /// </summary>
        public string SaveOfflineEntry(Model.ModOfflineOrderEntry formParam, System.Collections.Generic.List<Model.ModOfflineOrderEntryGrid> gridParam) {
            return base.Channel.SaveOfflineEntry(formParam, gridParam);
        }

        /// <summary>
        /// Returns two strings from one round trip: the method's result and the out Marketrate.
        /// Settlement is an int here.
        /// </summary>
        public string getExchnageAndClosingMarket(out string Marketrate, string exchange, string booktype, int settlement, string tcScripCode) {
            return base.Channel.getExchnageAndClosingMarket(out Marketrate, exchange, booktype, settlement, tcScripCode);
        }

        /// <summary>
        /// tnEntireexchange is an int sent together with the tcExchange string, and both are
        /// forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getBenHolding(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter) {
            return base.Channel.getBenHolding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter);
        }

        /// <summary>
        /// NextTrdDate arrives as a string rather than a DateTime, so any date parsing is left to
        /// the caller.
        /// </summary>
        public Model.clsZipFile poatobendetails(out string NextTrdDate) {
            return base.Channel.poatobendetails(out NextTrdDate);
        }

        /// <summary>
        /// Takes twenty-six parameters, the first being the out XmlFileName. Four of them are
        /// DateTime values and several int flags sit next to each other, so a shifted argument
        /// compiles silently. The out name is set only when the reply arrives.
        /// </summary>
        public Model.clsZipFile poatobeninstruction(out string XmlFileName, int tnDatasessionid, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnBenapprovedscrips, int tnIlliquidscrips, string tcBendpid, string tcBendpcode, System.DateTime tdMarketdate, System.DateTime tdIlldate, string tcExchangecode, string tcBooktypecode, int tnSebimtfapprovedscrips, int tnOnlySebimtfclients, int tnOnlyApprovedScrips, int tnAngleselection, string ImportfileName, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, int tnPeakshortage) {
            return base.Channel.poatobeninstruction(out XmlFileName, tnDatasessionid, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnBenapprovedscrips, tnIlliquidscrips, tcBendpid, tcBendpcode, tdMarketdate, tdIlldate, tcExchangecode, tcBooktypecode, tnSebimtfapprovedscrips, tnOnlySebimtfclients, tnOnlyApprovedScrips, tnAngleselection, ImportfileName, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tnPeakshortage);
        }

        /// <summary>
        /// The two int shortfall flags are adjacent, and their order is the only thing telling them
        /// apart.
        /// </summary>
        public Model.clsZipFile poatobenmarginshortfall(string tcPoaxmlfile, System.DateTime tdPoadate, int tnSpanshortfall, int tnpeakshortage) {
            return base.Channel.poatobenmarginshortfall(tcPoaxmlfile, tdPoadate, tnSpanshortfall, tnpeakshortage);
        }

        /// <summary>
        /// WarningMsg is filled along with the returned clsZipFile, so one round trip yields both.
        /// tcBooktype and tcBooktypecode are adjacent strings, and tnChequeno is a long.
        /// </summary>
        public Model.clsZipFile Poatobenexport(out string WarningMsg, string tcCertificateSubject, string tcDpid, string tcDepository, string tcPoadepository, string tcPoaXmlfile, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnSpicePoa, long tnChequeno, string tcPoadpid, int tnDirectexport, int tnNsdledpm, string tcDpcode, int tnSettlementPocket, string tcLastExportedFile, string tcReasoncode, string tcReasondesc, int tnPhysicaltransfer, int tnPrefixformat, string tcPrefix, string tcPoadpcode) {
            return base.Channel.Poatobenexport(out WarningMsg, tcCertificateSubject, tcDpid, tcDepository, tcPoadepository, tcPoaXmlfile, tdExecutiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnSpicePoa, tnChequeno, tcPoadpid, tnDirectexport, tnNsdledpm, tcDpcode, tnSettlementPocket, tcLastExportedFile, tcReasoncode, tcReasondesc, tnPhysicaltransfer, tnPrefixformat, tcPrefix, tcPoadpcode);
        }

        /// <summary>
        /// Forwards one xml file name and returns the service's clsZipFile.
        /// </summary>
        public Model.clsZipFile poatobenSms(string tcPoabenXmlfile) {
            return base.Channel.poatobenSms(tcPoabenXmlfile);
        }

        /// <summary>
        /// Takes twenty-four arguments. Four flags are short rather than int, so an int variable
        /// needs an explicit cast, though an in-range int constant converts implicitly. tnHaircut
        /// and tnIgnorevalfactor are doubles.
        /// </summary>
        public Model.clsZipFile Poabenformula(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, double tnHaircut, double tnIgnorevalfactor, string tcXmlFile, System.DateTime tdPoadate, int tnTransfermodeclearance, System.DateTime tdSpandate, int tnIgnoreSebimtf) {
            return base.Channel.Poabenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, tnHaircut, tnIgnorevalfactor, tcXmlFile, tdPoadate, tnTransfermodeclearance, tdSpandate, tnIgnoreSebimtf);
        }

        /// <summary>
        /// Void, so failure shows up only as an exception. The machine IP and entry location
        /// strings are sent exactly as the caller supplies them; nothing here fills them in.
        /// </summary>
        public void PoatoBenSave(string tcPoaxmlfile, System.DateTime tdPoadate, string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachineIP, string tcEntryDoneAt, System.DateTime tdExecutiondate) {
            base.Channel.PoatoBenSave(tcPoaxmlfile, tdPoadate, tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachineIP, tcEntryDoneAt, tdExecutiondate);
        }

        /// <summary>
        /// The out p_OutputType comes first. The two file-name parameters, tcFilename and
        /// tcfilename1, are both strings and are separated by six others.
        /// </summary>
        public Model.clsZipFile getDospoatomarketinstruction(out string p_OutputType, string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename1) {
            return base.Channel.getDospoatomarketinstruction(out p_OutputType, tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename1);
        }

        /// <summary>
        /// Like getDospoatomarketinstruction but with a trailing tnExtraLine int. Here the second
        /// file name comes after tncopies instead of at the end.
        /// </summary>
        public Model.clsZipFile getDospoatobeninstruction(out string p_OutputType, string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine) {
            return base.Channel.getDospoatobeninstruction(out p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
        }

        /// <summary>
        /// Forwards one scrip code and returns the clsZipFile.
        /// </summary>
        public Model.clsZipFile getScripwisedetails(string ScripCode) {
            return base.Channel.getScripwisedetails(ScripCode);
        }

        /// <summary>
        /// The list of DistinctiveNumbrs and the param object are sent together in one request.
        /// </summary>
        public string SaveInsertPhysical(System.Collections.Generic.List<Model.DistinctiveNumbrs> listDistinctiveDet, Model.modInsertShareIOdetailsparam param) {
            return base.Channel.SaveInsertPhysical(listDistinctiveDet, param);
        }

        /// <summary>
        /// The model param comes before the int selection, whose name keeps its spelling.
        /// </summary>
        public Model.clsZipFile getSharesDematDetails(Model.ScripWiseDematDetailsparam param, int tnAngleSelction) {
            return base.Channel.getSharesDematDetails(param, tnAngleSelction);
        }

        /// <summary>
        /// tcSettlement is a string here, while most other calls take settlement as an int, so a
        /// caller holding an int must convert it first.
        /// </summary>
        public string InsertScripData(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID) {
            return base.Channel.InsertScripData(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
        }

        /// <summary>
        /// Returns a string and also fills the out RoleButton list from the same reply.
        /// </summary>
        public string CheckRole(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.CheckRole(out RoleButton);
        }

        /// <summary>
        /// Sends one getSettlementMaster object whole.
        /// </summary>
        public string CheckSettlement(Model.getSettlementMaster SelectedBseEXchItem) {
            return base.Channel.CheckSettlement(SelectedBseEXchItem);
        }

        /// <summary>
        /// Has exactly the same signature as CheckRole but calls a separate operation.
        /// </summary>
        public string CheckRoleOpeningBooks(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.CheckRoleOpeningBooks(out RoleButton);
        }

        /// <summary>
        /// Takes the same modOpeningStockparam type that savePortfolio receives as its last
        /// argument.
        /// </summary>
        public Model.clsZipFile getOpeningStockdetails(Model.modOpeningStockparam param) {
            return base.Channel.getOpeningStockdetails(param);
        }

        /// <summary>
        /// Both lists are List&lt;modOpeningStock&gt;, so passing the scrip list in the
        /// deleted-items position compiles without warning.
        /// </summary>
        public string savePortfolio(System.Collections.Generic.List<Model.modOpeningStock> listdeleteditems, System.Collections.Generic.List<Model.modOpeningStock> listscrip, Model.modOpeningStockparam param) {
            return base.Channel.savePortfolio(listdeleteditems, listscrip, param);
        }

        /// <summary>
        /// The search substring is forwarded as is.
        /// </summary>
        public Model.clsZipFile SearchCashCompanyMaster(string lcSubString) {
            return base.Channel.SearchCashCompanyMaster(lcSubString);
        }

        /// <summary>
        /// Its param type, modInternalCloseOutparam, is shared with SaveinternalCloseOut.
        /// </summary>
        public Model.clsZipFile getInternalCloseOutDetails(Model.modInternalCloseOutparam param) {
            return base.Channel.getInternalCloseOutDetails(param);
        }

        /// <summary>
        /// Sends the close-out list first and the shared param object second.
        /// </summary>
        public string SaveinternalCloseOut(System.Collections.Generic.List<Model.InternalCloseOutDetails> listinternalCloseOut, Model.modInternalCloseOutparam param) {
            return base.Channel.SaveinternalCloseOut(listinternalCloseOut, param);
        }

        /// <summary>
        /// Takes a model param, while its save counterpart takes only a file name.
        /// </summary>
        public Model.clsZipFile getNBFCtoPOAdetails(Model.modNBFCtoPOAparam param) {
            return base.Channel.getNBFCtoPOAdetails(param);
        }

        /// <summary>
        /// Only a file name crosses the channel, and the string reply is returned.
        /// </summary>
        public string SaveNBFCtoPOA(string fileName) {
            return base.Channel.SaveNBFCtoPOA(fileName);
        }

        /// <summary>
        /// BuyInReversalparam is also the last argument of SaveBuyinReversal.
        /// </summary>
        public Model.clsZipFile getBuyInBookType(Model.BuyInReversalparam param) {
            return base.Channel.getBuyInBookType(param);
        }

        /// <summary>
        /// The list of reversals and the param object go through in this order.
        /// </summary>
        public string SaveBuyinReversal(System.Collections.Generic.List<Model.BuyInReversal> listBuyinRev, Model.BuyInReversalparam param) {
            return base.Channel.SaveBuyinReversal(listBuyinRev, param);
        }

        /// <summary>
        /// Reuses modNBFCtoPOAparam, the same type getNBFCtoPOAdetails takes, together with a
        /// branch filter list.
        /// </summary>
        public Model.clsZipFile getBentoBendetails(System.Collections.Generic.List<Model.BranchHoldDetails> filterBranchcode, Model.modNBFCtoPOAparam param) {
            return base.Channel.getBentoBendetails(filterBranchcode, param);
        }

        /// <summary>
        /// The bool tlProductwiseentry is sent next to the file name, and the string reply comes
        /// back.
        /// </summary>
        public string SaveBentoBen(string fileName, bool tlProductwiseentry) {
            return base.Channel.SaveBentoBen(fileName, tlProductwiseentry);
        }

        /// <summary>
        /// The out RoleButton list comes before the input param and is filled from the reply.
        /// </summary>
        public Model.clsZipFile getCustodialMarkupdetails(out System.Collections.Generic.List<string> RoleButton, Model.modCustodialMarkUnmarkparam param) {
            return base.Channel.getCustodialMarkupdetails(out RoleButton, param);
        }

        /// <summary>
        /// Shares modCustodialMarkUnmarkparam with getCustodialMarkupdetails.
        /// </summary>
        public string SaveCustodialMark(System.Collections.Generic.List<Model.MarkUnmarkDetails> listMarkUnmark, Model.modCustodialMarkUnmarkparam param) {
            return base.Channel.SaveCustodialMark(listMarkUnmark, param);
        }

        /// <summary>
        /// One param object in, one clsZipFile out.
        /// </summary>
        public Model.clsZipFile getJVCheckerMakerData(Model.modMakerCheckerClearanceparam param) {
            return base.Channel.getJVCheckerMakerData(param);
        }

        /// <summary>
        /// An int comes before a string here, so the order cannot be swapped by mistake without a
        /// compile error.
        /// </summary>
        public string InsertMakerChecker(int indeleteanswer, string icjvdetail) {
            return base.Channel.InsertMakerChecker(indeleteanswer, icjvdetail);
        }

        /// <summary>
        /// modPledgeRequestparam is also taken by getUnpledgeReqDetails.
        /// </summary>
        public Model.clsZipFile getpledgeSummaryDetails(Model.modPledgeRequestparam param) {
            return base.Channel.getpledgeSummaryDetails(param);
        }

        /// <summary>
        /// Forwards a file name and returns the string reply.
        /// </summary>
        public string SavepledgeSummaryDetails(string fileName) {
            return base.Channel.SavepledgeSummaryDetails(fileName);
        }

        /// <summary>
        /// The method name keeps its spelling to match the contract.
        /// </summary>
        public string SavePledgeResponce(string fileName) {
            return base.Channel.SavePledgeResponce(fileName);
        }

        /// <summary>
        /// The single option string is forwarded as is.
        /// </summary>
        public Model.clsZipFile GetPledgeDetails(string tcoption) {
            return base.Channel.GetPledgeDetails(tcoption);
        }

        /// <summary>
        /// Reuses the pledge request param type from getpledgeSummaryDetails.
        /// </summary>
        public Model.clsZipFile getUnpledgeReqDetails(Model.modPledgeRequestparam param) {
            return base.Channel.getUnpledgeReqDetails(param);
        }

        /// <summary>
        /// A file name goes out and a string comes back.
        /// </summary>
        public string UpdateUnpledgerequest(string fileName) {
            return base.Channel.UpdateUnpledgerequest(fileName);
        }

        /// <summary>
        /// InsertStockTransferparam is shared with SaveInsertStockDetails.
        /// </summary>
        public Model.clsZipFile getInsertStockDetails(Model.InsertStockTransferparam param) {
            return base.Channel.getInsertStockDetails(param);
        }

        /// <summary>
        /// The two lists have different element types, so swapping them is a compile error. The
        /// param object comes last.
        /// </summary>
        public string SaveInsertStockDetails(System.Collections.Generic.List<Model.InsertStockDetails> lstInsertStockDetails, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listallocategrid, Model.InsertStockTransferparam param) {
            return base.Channel.SaveInsertStockDetails(lstInsertStockDetails, listallocategrid, param);
        }

        /// <summary>
        /// Three out values (a string and two clsZipFile objects) come before the single input.
        /// Together with the returned clsZipFile, the caller receives four results from one round
        /// trip.
        /// </summary>
        public Model.clsZipFile ChequeBounceChargesDetails(out string tcOutputfile, out Model.clsZipFile lozip, out Model.clsZipFile JvOutFile, Model.getTurnChargesRefund param) {
            return base.Channel.ChequeBounceChargesDetails(out tcOutputfile, out lozip, out JvOutFile, param);
        }

        /// <summary>
        /// Fills the out JvOutFile as well as returning a clsZipFile, and takes the same
        /// getTurnChargesRefund param type as ChequeBounceChargesDetails.
        /// </summary>
        public Model.clsZipFile SaveChequeBounceChargesDetails(out Model.clsZipFile JvOutFile, Model.getTurnChargesRefund param, string tcChequexmlfile) {
            return base.Channel.SaveChequeBounceChargesDetails(out JvOutFile, param, tcChequexmlfile);
        }

        /// <summary>
        /// SessionLimit is an out int assigned from the reply along with the returned clsZipFile.
        /// </summary>
        public Model.clsZipFile MenuLevel(out int SessionLimit) {
            return base.Channel.MenuLevel(out SessionLimit);
        }

        /// <summary>
        /// Takes no input, and the result is returned as received.
        /// </summary>
        public Model.clsZipFile GetFirmMaster() {
            return base.Channel.GetFirmMaster();
        }

        /// <summary>
        /// POADate and FinDrCr both come back as strings, so any conversion to dates or amounts is
        /// left to the caller. TranDate and Option are the only inputs.
        /// </summary>
        public Model.clsZipFile bentoclientDetails(out string POADate, out string FinDrCr, System.DateTime TranDate, string Option) {
            return base.Channel.bentoclientDetails(out POADate, out FinDrCr, TranDate, Option);
        }
    }
}
