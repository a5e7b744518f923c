#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        /// <summary>
        /// Forwards the eight arguments in declared order; tnStartserialno and tnEndserialno are
        /// long, so the serial range is not narrowed to int on the way through.
        /// </summary>
        public Model.clsZipFile GetChangeExecdateDet(string tcDepository, string tcExchangecode, int tnEntireserialno, long tnStartserialno, long tnEndserialno, System.DateTime tdOldExecutiondate, int tnOnlybentoclient, int tnPledgeinstruction) {
            return base.Channel.GetChangeExecdateDet(tcDepository, tcExchangecode, tnEntireserialno, tnStartserialno, tnEndserialno, tdOldExecutiondate, tnOnlybentoclient, tnPledgeinstruction);
        }
        
        /// <summary>
        /// Returns the service's bool unchanged; a false result and a thrown exception are separate
        /// outcomes that the caller must handle separately.
        /// </summary>
        public bool SaveChangeExecDate(System.DateTime tdNewExecutiondate, string FileName, int tnPledgeinstruction, string tcOptionType, string tcCurrentstatus) {
            return base.Channel.SaveChangeExecDate(tdNewExecutiondate, FileName, tnPledgeinstruction, tcOptionType, tcCurrentstatus);
        }
        
        /// <summary>
        /// Both DateTime bounds are sent as given; this proxy does not check that dStartdate comes
        /// before dEnddate.
        /// </summary>
        public Model.clsZipFile getDeleteStockTransfer(int nAngleselection, string cDematsettlementfilter, System.DateTime dStartdate, System.DateTime dEnddate, string cScripfilter) {
            return base.Channel.getDeleteStockTransfer(nAngleselection, cDematsettlementfilter, dStartdate, dEnddate, cScripfilter);
        }
        
        /// <summary>
        /// Sends only the file name string; the proxy does not open, read or check for the file.
        /// </summary>
        public string setDeleteStockTransfer(string cTradexmlfile) {
            return base.Channel.setDeleteStockTransfer(cTradexmlfile);
        }

        /// <summary>
        /// tcMachineIP and tcDoneAt are plain strings and are neither parsed nor validated before
        /// the call.
        /// </summary>
        public string saveSEBIMtfOTP(string cTradexmlfile, string tcMachineIP, string tcDoneAt) {
            return base.Channel.saveSEBIMtfOTP(cTradexmlfile, tcMachineIP, tcDoneAt);
        }
        
        /// <summary>
        /// Two DateTime values travel side by side; swapping them still compiles because they share
        /// a type, so argument order matters.
        /// </summary>
        public string SavePooltoPooltransfer(string tcXmlFilename, System.DateTime tdExecutiondate, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, string tcOptionType) {
            return base.Channel.SavePooltoPooltransfer(tcXmlFilename, tdExecutiondate, tdTransactionDate, tcClientCode, tcScripCode, tcOptionType);
        }
        
        /// <summary>
        /// RoleButton is an out list assigned by the channel call; the caller cannot pass a list in
        /// to be filled, and its contents come wholly from the reply.
        /// </summary>
        public Model.clsZipFile getPledgeChargesDetail(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getPledgeChargesDetail(out RoleButton);
        }
        
        /// <summary>
        /// Passes the Model.WriteOffExProcParam object through as one argument; a null reference is
        /// not rejected here.
        /// </summary>
        public Model.clsZipFile ExProcPldgeeCharges(Model.WriteOffExProcParam vGetWriteOffExProcExeParm) {
            return base.Channel.ExProcPldgeeCharges(vGetWriteOffExProcExeParm);
        }
        
        /// <summary>
        /// Returns the service's string for Dpcode without interpreting or caching it.
        /// </summary>
        public string getDepository(string Dpcode) {
            return base.Channel.getDepository(Dpcode);
        }
        
        /// <summary>
        /// The four integer switches go through as raw ints; nothing here limits them to particular
        /// values.
        /// </summary>
        public Model.clsZipFile getSEBQtrlySummary(int tnConsiderassettle, int tnIgnoreinstitution, int tnIgnoreSubbroker, int tnIgnoreclientwithzero) {
            return base.Channel.getSEBQtrlySummary(tnConsiderassettle, tnIgnoreinstitution, tnIgnoreSubbroker, tnIgnoreclientwithzero);
        }
        
        public Model.clsZipFile getTurnoverChargesDetails(string tcOption) {
            return base.Channel.getTurnoverChargesDetails(tcOption);
        }
        
        /// <summary>
        /// Six out parameters come before the single input, TurnChargesRefund, so positional calls
        /// must list the outs first; all six, including the nested SaveFile zip, are set by the one
        /// channel call, and callers should not rely on them if it throws.
        /// </summary>
        public Model.clsZipFile getTurnoChargesRefundDetails(out string tcOutputfile, out Model.clsZipFile SaveFile, out string jvSaveFileMsg, out string jvFileSave, out string dpFileSave, out string CsvFileName, Model.getTurnChargesRefund TurnChargesRefund) {
            return base.Channel.getTurnoChargesRefundDetails(out tcOutputfile, out SaveFile, out jvSaveFileMsg, out jvFileSave, out dpFileSave, out CsvFileName, TurnChargesRefund);
        }
        
        /// <summary>
        /// Takes the same Model.getTurnChargesRefund type as the method above, so one populated
        /// object can be passed to both calls.
        /// </summary>
        public string getProductFOBrokerage(Model.getTurnChargesRefund TurnChargesRefund) {
            return base.Channel.getProductFOBrokerage(TurnChargesRefund);
        }
        
        /// <summary>
        /// Takes no arguments; each call still makes a service round trip because the proxy caches
        /// nothing.
        /// </summary>
        public Model.clsZipFile getBranchList() {
            return base.Channel.getBranchList();
        }
        
        /// <summary>
        /// ClientName and BranchCode are sent as given, null or empty included.
        /// </summary>
        public Model.clsZipFile getClientList(string ClientName, string BranchCode) {
            return base.Channel.getClientList(ClientName, BranchCode);
        }
        
        /// <summary>
        /// ClientExistMessage and TransDateCheck come back as out strings next to the zip result;
        /// the three inputs follow them in the parameter list.
        /// </summary>
        public Model.clsZipFile getClient(out string ClientExistMessage, out string TransDateCheck, string ClientCode, string BranchCode, string OptionCalled) {
            return base.Channel.getClient(out ClientExistMessage, out TransDateCheck, ClientCode, BranchCode, OptionCalled);
        }
        
        public Model.clsZipFile getDPCodes(string ClientCode) {
            return base.Channel.getDPCodes(ClientCode);
        }
        
        /// <summary>
        /// tnEntirerefno and tcReferencenumber travel together; the proxy does not enforce any
        /// relation between them.
        /// </summary>
        public Model.clsZipFile getDeliveryRequest(string ClientCode, System.DateTime transactiondate, string PanNumber, int tnEntirerefno, string tcReferencenumber) {
            return base.Channel.getDeliveryRequest(ClientCode, transactiondate, PanNumber, tnEntirerefno, tcReferencenumber);
        }
        
        /// <summary>
        /// Sends a raw byte array and an entity in one call; neither is inspected here.
        /// </summary>
        public string InsertUpdateDeliveryRequest(byte[] deliveryParameter, Model.DeliveryRequestEntity deliveryRequest) {
            return base.Channel.InsertUpdateDeliveryRequest(deliveryParameter, deliveryRequest);
        }
        
        public Model.clsZipFile getSecuritytoNBFC(Model.ModNBFCtoSecurities nbfc) {
            return base.Channel.getSecuritytoNBFC(nbfc);
        }
        
        /// <summary>
        /// As in the other RoleButton methods, the out list is the first parameter, ahead of the
        /// filter arguments.
        /// </summary>
        public Model.clsZipFile getInterMktShort(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string Exchange, string BookType, int Settlement) {
            return base.Channel.getInterMktShort(out RoleButton, SettlementFilter, Exchange, BookType, Settlement);
        }
        
        public Model.clsZipFile ExportIntMktShort(string FileName) {
            return base.Channel.ExportIntMktShort(FileName);
        }
        
        /// <summary>
        /// tnAngleselection is forwarded as an int with no range check; the date comes last in this
        /// parameter list.
        /// </summary>
        public Model.clsZipFile getCompanyList(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdTransactiondate) {
            return base.Channel.getCompanyList(tnAngleselection, tcMainstring, tcSubstring, tdTransactiondate);
        }
        
        /// <summary>
        /// dEndDate is a nullable DateTime, so a missing end date is sent as null rather than
        /// replaced with a default; cCutOffTime is a string and is not parsed.
        /// </summary>
        public Model.clsZipFile getCustodialTradesPOARequest(System.DateTime dPOADate, string cScripfilter, System.DateTime tdFinancedate, string cCutOffTime, string OptionName, System.Nullable<System.DateTime> dEndDate, string vExchangeCode) {
            return base.Channel.getCustodialTradesPOARequest(dPOADate, cScripfilter, tdFinancedate, cCutOffTime, OptionName, dEndDate, vExchangeCode);
        }
        
        /// <summary>
        /// Carries the same nullable dEndDate and string cCutOffTime as the request method above;
        /// IsNonPOA is a plain bool sent as is.
        /// </summary>
        public string setCustodialTradesPOARequest(string tcPoaxmlfile, System.DateTime tdPoadate, System.Nullable<System.DateTime> dEndDate, string cCutOffTime, bool IsNonPOA) {
            return base.Channel.setCustodialTradesPOARequest(tcPoaxmlfile, tdPoadate, dEndDate, cCutOffTime, IsNonPOA);
        }
        
        /// <summary>
        /// Returns a Model.clsZipFile rather than a status string, so the caller gets structured
        /// data back from this call.
        /// </summary>
        public Model.clsZipFile setOfferForSaleRequest(string tcPoaxmlfile, System.DateTime tdPoadate, string vExchangeCode, string vOptionType) {
            return base.Channel.setOfferForSaleRequest(tcPoaxmlfile, tdPoadate, vExchangeCode, vOptionType);
        }
        
        public Model.clsZipFile GetExchangeList(string mFilterString, string vOptionType) {
            return base.Channel.GetExchangeList(mFilterString, vOptionType);
        }
        
        /// <summary>
        /// ExportDataView is an out zip filled in the same call, a second result besides the
        /// returned zip; here the out comes last.
        /// </summary>
        public Model.clsZipFile OfferForSellExport(System.DateTime dPOADate, string cScripfilter, string vExchangeCode, string vExchangeOperation, out Model.clsZipFile ExportDataView) {
            return base.Channel.OfferForSellExport(dPOADate, cScripfilter, vExchangeCode, vExchangeOperation, out ExportDataView);
        }
        
        /// <summary>
        /// Sends the BeneficiaryDivAllocationSC list along with the scrip and dates; an empty or
        /// null list is not rejected before the call.
        /// </summary>
        public Model.clsZipFile GetPOADivAllocation(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdRecorddate, double tnRatepershare, System.DateTime tdEnddate) {
            return base.Channel.GetPOADivAllocation(mList, tcScripcode, tdRecorddate, tnRatepershare, tdEnddate);
        }
        
        /// <summary>
        /// Takes only the XML file name and record date and returns the service's string.
        /// </summary>
        public string SavePoaDivalloc(string tcXmlFile, System.DateTime tdRecorddate) {
            return base.Channel.SavePoaDivalloc(tcXmlFile, tdRecorddate);
        }
        
        /// <summary>
        /// Unlike most methods here, this one returns a typed List&lt;Model.tblld&gt; and reports
        /// IsSoftwareUsed through an out string.
        /// </summary>
        public System.Collections.Generic.List<Model.tblld> CheckSoftwareInstalled(out string IsSoftwareUsed) {
            return base.Channel.CheckSoftwareInstalled(out IsSoftwareUsed);
        }
        
        /// <summary>
        /// tcDp29file is a string sent unchanged; the last two flags differ in type, bool then int,
        /// so swapping them fails to compile.
        /// </summary>
        public Model.clsZipFile getipoallocation(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, bool IsNsdl, int IsDP28file) {
            return base.Channel.getipoallocation(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcBooktype, tcExchangeOperation, IsNsdl, IsDP28file);
        }
        
        /// <summary>
        /// Has exactly the same parameter list as saveiopalloc below, so mixing up the two names
        /// still compiles and calls the other service operation.
        /// </summary>
        public string saveipoalloc(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate) {
            return base.Channel.saveipoalloc(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
        }
        
        /// <summary>
        /// Two outs, tcOutputfile and vFileDetail, come before nine inputs; both are set from the
        /// single service reply.
        /// </summary>
        public Model.clsZipFile NonEligibleScrips(out string tcOutputfile, out Model.clsZipFile vFileDetail, int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnOdinfile) {
            return base.Channel.NonEligibleScrips(out tcOutputfile, out vFileDetail, tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnOdinfile);
        }
        
        /// <summary>
        /// tcCalledFor is a free string; the proxy passes it through without checking for allowed
        /// values.
        /// </summary>
        public Model.clsZipFile mtfstockmovement(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcClientfilter, string tcCalledFor) {
            return base.Channel.mtfstockmovement(tdStartdate, tdEnddate, tnAngleselection, tcClientfilter, tcCalledFor);
        }
        
        /// <summary>
        /// Several int switches sit next to each other; because they share a type, a misordered
        /// argument compiles silently.
        /// </summary>
        public string ExProcTurnbrokrestoremktproc(string tcOption, string tcxmlfile, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, string tcOptionType) {
            return base.Channel.ExProcTurnbrokrestoremktproc(tcOption, tcxmlfile, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionType);
        }
        
        public Model.clsZipFile getProduct() {
            return base.Channel.getProduct();
        }
        
        /// <summary>
        /// Eleven arguments mixing strings, a double, bools and ints are forwarded positionally and
        /// must stay in step with the DayToDayService signature.
        /// </summary>
        public Model.clsZipFile getBulkbrokeragedet(string tcXmlfilename, double tnBrokerage, string tcBroktype, string tcOptionname, string tcBrokcode, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode) {
            return base.Channel.getBulkbrokeragedet(tcXmlfilename, tnBrokerage, tcBroktype, tcOptionname, tcBrokcode, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
        }
        
        /// <summary>
        /// Takes the same product, segment and client-code change flags as the detail call above,
        /// but no brokerage amount or type.
        /// </summary>
        public string UpdateBulkbrokerage(string tcXmlfilename, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode) {
            return base.Channel.UpdateBulkbrokerage(tcXmlfilename, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
        }
        
        public Model.clsZipFile getLotbrok(string tcXmlfile, double tnBrokerageamount) {
            return base.Channel.getLotbrok(tcXmlfile, tnBrokerageamount);
        }
        
        /// <summary>
        /// Receives only the file name and returns the service's string.
        /// </summary>
        public string setLotbrok(string tcXmlfile) {
            return base.Channel.setLotbrok(tcXmlfile);
        }
        
        /// <summary>
        /// tnMtfvalfactor is an int while tnManualvalfactor is a double; both pass through
        /// unchanged with tdPreviousDt.
        /// </summary>
        public Model.clsZipFile getSebiMtfSqrOff(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdLedgerdate, int tnOnlyproductcr, string OptionName, int tnMtfvalfactor, double tnManualvalfactor, System.DateTime tdPreviousDt) {
            return base.Channel.getSebiMtfSqrOff(tnProductcode, tcProducttype, tdTransactiondate, tdLedgerdate, tnOnlyproductcr, OptionName, tnMtfvalfactor, tnManualvalfactor, tdPreviousDt);
        }
        
        /// <summary>
        /// Differs from getipoallocation above: this one takes tcFilepath and lacks the two
        /// trailing flags, so the two calls are not interchangeable.
        /// </summary>
        public Model.clsZipFile getiopallocation(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, string tcExchangeOperation) {
            return base.Channel.getiopallocation(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcFilepath, tcBooktype, tcExchangeOperation);
        }
        
        /// <summary>
        /// Same parameter list as saveipoalloc above; only the operation name decides which service
        /// method runs.
        /// </summary>
        public string saveiopalloc(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate) {
            return base.Channel.saveiopalloc(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
        }
        
        /// <summary>
        /// Carries two exchange-code and operation pairs, the second prefixed Sq; all four are
        /// strings, so swapping a pair compiles without error.
        /// </summary>
        public Model.clsZipFile setSebiMtfSqrOff(string tcFileName, string tcExchangecode, string tcBooktypecode, string tcExchangeOperation, string tcBooktype, string tcProducttype, System.DateTime tdTransactiondate, int tnSettlement, int tnProductcode, string tcSqExchangecode, string tcSqExchangeOperation) {
            return base.Channel.setSebiMtfSqrOff(tcFileName, tcExchangecode, tcBooktypecode, tcExchangeOperation, tcBooktype, tcProducttype, tdTransactiondate, tnSettlement, tnProductcode, tcSqExchangecode, tcSqExchangeOperation);
        }
        
        /// <summary>
        /// The out RoleButton again comes first, followed by three string filters.
        /// </summary>
        public Model.clsZipFile getNoDeliveryInformation(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string OptionName, string FilterString) {
            return base.Channel.getNoDeliveryInformation(out RoleButton, SettlementFilter, OptionName, FilterString);
        }
        
        /// <summary>
        /// RateOfAmount is a string, not a number; the proxy does not parse or format it.
        /// </summary>
        public string GetXMLFileName(string FileName, string RateOfAmount, string FilterCriteria) {
            return base.Channel.GetXMLFileName(FileName, RateOfAmount, FilterCriteria);
        }
        
        /// <summary>
        /// Start and end client codes and names are sent as given; the proxy does not order or
        /// validate these ranges.
        /// </summary>
        public Model.clsZipFile getClientlisttable(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter) {
            return base.Channel.getClientlisttable(tcCashstring, tcFostring, tnclientcodeAngle, tnScripCodeAngle, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter);
        }
        
        /// <summary>
        /// AllowReduction is an int flag; the out RoleButton leads the parameter list, and
        /// tdMarketdate closes it.
        /// </summary>
        public Model.clsZipFile ShortageAllocation(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string Exchange, string BookType, int Settlement, int AllowReduction, string InternalCode, string tcProductfilter, System.DateTime tdMarketdate) {
            return base.Channel.ShortageAllocation(out RoleButton, SettlementFilter, Exchange, BookType, Settlement, AllowReduction, InternalCode, tcProductfilter, tdMarketdate);
        }
        
        /// <summary>
        /// FilePath is sent as a plain string; the proxy does not resolve or check it.
        /// </summary>
        public Model.clsZipFile GetShortageXMLFile(string FileName, string FilePath, string FilterCriteria, string tcInternalcode, System.DateTime tdPayoutdate) {
            return base.Channel.GetShortageXMLFile(FileName, FilePath, FilterCriteria, tcInternalcode, tdPayoutdate);
        }
        
        public Model.clsZipFile GetInternalCode(string InternalCode) {
            return base.Channel.GetInternalCode(InternalCode);
        }
        
        /// <summary>
        /// Sends only FileName and returns the zip the service produces.
        /// </summary>
        public Model.clsZipFile YesBank(string FileName) {
            return base.Channel.YesBank(FileName);
        }
        
        /// <summary>
        /// Here the out RoleButton is the last parameter, unlike the earlier methods that put it
        /// first, so positional calls must follow this order.
        /// </summary>
        public Model.clsZipFile getAccountNumber(string ClientCode, string AccountNumber, string tcOptionType, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getAccountNumber(ClientCode, AccountNumber, tcOptionType, out RoleButton);
        }
        
        public Model.clsZipFile GetClientCode() {
            return base.Channel.GetClientCode();
        }

        /// <summary>
        /// Parameterless lookup; like GetClientCode above, it makes a fresh service round trip
        /// every time.
        /// </summary>
        public Model.clsZipFile GetNarrationCode() {
            return base.Channel.GetNarrationCode();
        }

        /// <summary>
        /// Two out results come first, then sixteen inputs, among them four narration lines;
        /// tdVoucherdate is a DateTime in this method.
        /// </summary>
        public Model.clsZipFile YesBankAdd(out string tcVoucherfile, out Model.clsZipFile vFileDetail, string fileName, string tcYesbankXmlfile, System.DateTime tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose) {
            return base.Channel.YesBankAdd(out tcVoucherfile, out vFileDetail, fileName, tcYesbankXmlfile, tdVoucherdate, tcSeriescode, tcSeriestag, Narration1, Narration2, Narration3, Narration4, tcCashbankcode, tcExchangecode, tcFilepath, tcYesbankcode, tdShortDate, OptionName, tnPurpose);
        }
        
        /// <summary>
        /// Same shape as the method above, except that tdVoucherdate is a string, so the caller
        /// picks its text format and the proxy does no conversion.
        /// </summary>
        public Model.clsZipFile AtomYesBankAdd(out string tcVoucherfile, out Model.clsZipFile vFileDetail, string fileName, string tcYesbankXmlfile, string tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose) {
            return base.Channel.AtomYesBankAdd(out tcVoucherfile, out vFileDetail, fileName, tcYesbankXmlfile, tdVoucherdate, tcSeriescode, tcSeriestag, Narration1, Narration2, Narration3, Narration4, tcCashbankcode, tcExchangecode, tcFilepath, tcYesbankcode, tdShortDate, OptionName, tnPurpose);
        }
        
        /// <summary>
        /// ImageName is sent as is; the image comes back wrapped in a Model.clsZipFile.
        /// </summary>
        public Model.clsZipFile GetYesBankImage(string ImageName) {
            return base.Channel.GetYesBankImage(ImageName);
        }
        
        /// <summary>
        /// tnThirdpartycollection is an int flag sent along with tcThirdPartyaccount; nothing here
        /// ties one to the other.
        /// </summary>
        public Model.clsZipFile AtomBankAdd(string tcAtombankXmlfile, string BranchCode, int tnThirdpartycollection, string tcThirdPartyaccount) {
            return base.Channel.AtomBankAdd(tcAtombankXmlfile, BranchCode, tnThirdpartycollection, tcThirdPartyaccount);
        }
        
        public Model.clsZipFile PaymentImportData(string tcAtombankXmlfile) {
            return base.Channel.PaymentImportData(tcAtombankXmlfile);
        }
        
        /// <summary>
        /// IncludeFO and ThisrPartyCheque are int switches and OptioName is a free string, all
        /// forwarded with the two dates.
        /// </summary>
        public Model.clsZipFile PaymentCheckerMaker(System.DateTime tdEffectiveDate, System.DateTime tdLastDate, int IncludeFO, int ThisrPartyCheque, string OptioName) {
            return base.Channel.PaymentCheckerMaker(tdEffectiveDate, tdLastDate, IncludeFO, ThisrPartyCheque, OptioName);
        }
        
        /// <summary>
        /// Sends the file name and option and returns the service's status string.
        /// </summary>
        public string PaymentCheckerMakerSave(string FileName, string OptionName) {
            return base.Channel.PaymentCheckerMakerSave(FileName, OptionName);
        }
        
        /// <summary>
        /// VouchrNumber is a list of strings; an empty or null list reaches the service unchanged.
        /// </summary>
        public string PaymentCheckerMakerDelete(System.Collections.Generic.List<string> VouchrNumber) {
            return base.Channel.PaymentCheckerMakerDelete(VouchrNumber);
        }
        
        /// <summary>
        /// p_Error is ref, so the caller must assign it before the call and reads the service's
        /// value afterwards; this message is separate from the returned zip.
        /// </summary>
        public Model.clsZipFile getAccruedrealized(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcDatacriteria, string tcExchangeoperation, int tnDifference, ref string p_Error) {
            return base.Channel.getAccruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcDatacriteria, tcExchangeoperation, tnDifference, ref p_Error);
        }

        /// <summary>
        /// Sends a list of Model.Institutionalsumm with tnMenuUniqueID; the list is not checked for
        /// null or empty before sending.
        /// </summary>
        public string UpdateOmgeoBl(System.Collections.Generic.List<Model.Institutionalsumm> mList, System.DateTime tdTransactionDate, int tnMenuUniqueID) {
            return base.Channel.UpdateOmgeoBl(mList, tdTransactionDate, tnMenuUniqueID);
        }

        public Model.clsZipFile GetsearchClient(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring) {
            return base.Channel.GetsearchClient(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
        }

        /// <summary>
        /// Only two strings are sent; the proxy applies no filtering of its own.
        /// </summary>
        public Model.clsZipFile Getmaster(string tcMainstring, string tcstring) {
            return base.Channel.Getmaster(tcMainstring, tcstring);
        }

        /// <summary>
        /// tnDebitqtyforDiv is an int and tlAllocatebyqty a bool; both travel with the list, the
        /// rate and the scrip file name.
        /// </summary>
        public Model.clsZipFile GetDivallocationDet(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, int tnDebitqtyforDiv, bool tlAllocatebyqty, string tcScripxmlfile) {
            return base.Channel.GetDivallocationDet(mList, tcScripcode, tdTransactiondt, tnRatepershare, tnDebitqtyforDiv, tlAllocatebyqty, tcScripxmlfile);
        }

        /// <summary>
        /// Twenty-one arguments, many of them strings in a row such as the four narration lines and
        /// the series code and tag; a misplaced string still compiles, so order must match the
        /// DayToDayService method exactly.
        /// </summary>
        public Model.clsZipFile ExportJVfordivallocation(string tcXmlfilename, string tcScripcode, string tcScripname, string tcJvnumber, int tnUseseries, string tcDebitaccode, string tcExchCode, string tcNarraion1, string tcNarraion2, string tcNarraion3, string tcNarraion4, string tcSeriscode, string tcSeriestag, System.DateTime tdUpdatedt, System.DateTime tdJvDate, int tnMarkDebitqty, double tnRatepershare, bool tbBeneficiarydiv, bool lbScripimport, string tcTdsaccount, double tnTdsrate) {
            return base.Channel.ExportJVfordivallocation(tcXmlfilename, tcScripcode, tcScripname, tcJvnumber, tnUseseries, tcDebitaccode, tcExchCode, tcNarraion1, tcNarraion2, tcNarraion3, tcNarraion4, tcSeriscode, tcSeriestag, tdUpdatedt, tdJvDate, tnMarkDebitqty, tnRatepershare, tbBeneficiarydiv, lbScripimport, tcTdsaccount, tnTdsrate);
        }
        
        public Model.clsZipFile GetLastseriesno(string tcSeriescode) {
            return base.Channel.GetLastseriesno(tcSeriescode);
        }
        
        public Model.clsZipFile getDivPoolAlloc(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile) {
            return base.Channel.getDivPoolAlloc(tcScripcode, tdTransactiondt, tnRatepershare, tdEnddate, tcScripxmlfile);
        }

        /// <summary>
        /// Returns a raw int; the meaning of its values is not interpreted here.
        /// </summary>
        public int getLockstate(System.DateTime tdJvdate) {
            return base.Channel.getLockstate(tdJvdate);
        }

        public Model.clsZipFile POAPayinDetails(System.DateTime TranDate, string tcOption) {
            return base.Channel.POAPayinDetails(TranDate, tcOption);
        }
        
        /// <summary>
        /// Argument order here is angle, date, then strings, which differs from getCompanyList
        /// above where the date comes last.
        /// </summary>
        public Model.clsZipFile getcompaylist(int tnAngleselection, System.DateTime tdTransaction, string tcMainstring, string tcSubstring) {
            return base.Channel.getcompaylist(tnAngleselection, tdTransaction, tcMainstring, tcSubstring);
        }
        
        /// <summary>
        /// A very long list of mostly int switches, dates and string filters is forwarded
        /// positionally; many neighbouring parameters share a type, so moving one compiles and
        /// quietly changes meaning, and this call and the DayToDayService signature must be edited
        /// together.
        /// </summary>
        public Model.clsZipFile poatomarketinstruction(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorenbfcfirm, string tcNbfcFirmnumber, int tnOnlylasclient, int tnSpicepoa, int tnCheckholding, int multiDP, string tcResponseFile, int tnPoainNbfc, string tcSecuritiesFirmnumber, string OptionName, int tnOfferforbuy, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcOperation, int tnIgnoreSpanclient, System.DateTime tdTransactiondate, string tcScripfilter, string tcPoadpid, string tcPoadpcode, int tnOnlyFinance, System.DateTime tdFinancedate, int tnUseallPoaid, string tcEarlyPayinsettlement, int tnNonpoastocks, int tnUsedeemedpayin, int tnUseonlyunpledge, int tnChecksegment, int tnMarketHoursPayin, int tnOtprejectedrecords, System.DateTime tdOtpdate) {
            return base.Channel.poatomarketinstruction(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnTimeselection, tdStartdate, tdEnddate, tnIgnorenbfcfirm, tcNbfcFirmnumber, tnOnlylasclient, tnSpicepoa, tnCheckholding, multiDP, tcResponseFile, tnPoainNbfc, tcSecuritiesFirmnumber, OptionName, tnOfferforbuy, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcOperation, tnIgnoreSpanclient, tdTransactiondate, tcScripfilter, tcPoadpid, tcPoadpcode, tnOnlyFinance, tdFinancedate, tnUseallPoaid, tcEarlyPayinsettlement, tnNonpoastocks, tnUsedeemedpayin, tnUseonlyunpledge, tnChecksegment, tnMarketHoursPayin, tnOtprejectedrecords, tdOtpdate);
        }
        
        /// <summary>
        /// WarningMsg is the first out and loGrid an out in the middle of the list, followed by
        /// more inputs; both are assigned by the same channel call, and tnChequeno is a long.
        /// </summary>
        public Model.clsZipFile poaExport(out string WarningMsg, int tnDatasessionid, string tcCertificateSubject, string tcDpid, long tnChequeno, int tnLasclients, string tcBackend, int tnHoldingbalance, string tcPoaFile, System.DateTime tdExecutiondate, int tnSpicePoa, string tcFilepath, int tnMultidp, int tnDirectexport, int tnNsdledpm, int tnSettlementPocket, string tcTransferto, string tcDepository, int tnPrefixformat, int tnReasoncode, string tcReasondesc, int tnPhysicaltransfer, string tcPoadpid, string tcPoadpcode, string tcPrefix, int tnBatchnumber, int tnOfferforbuy, int tnDireExpLDDp, System.DateTime  tdPoadate, string tcOption, int tnEasiformat, int tnNonpoastocks, int tnTransnetformat, int tnEdisnsdlearlypayin, int tnDirectAPI, int tnMarketHoursPayin, out Model.clsZipFile loGrid, string tcExchangeOperation,string tcDdpiPoaid, string tcDdpiPoacode, int tnUccCompulsory) {
            return base.Channel.poaExport(out WarningMsg, tnDatasessionid, tcCertificateSubject, tcDpid, tnChequeno, tnLasclients, tcBackend, tnHoldingbalance, tcPoaFile, tdExecutiondate, tnSpicePoa, tcFilepath, tnMultidp, tnDirectexport, tnNsdledpm, tnSettlementPocket, tcTransferto, tcDepository, tnPrefixformat, tnReasoncode, tcReasondesc, tnPhysicaltransfer, tcPoadpid, tcPoadpcode, tcPrefix, tnBatchnumber, tnOfferforbuy, tnDireExpLDDp, tdPoadate, tcOption, tnEasiformat, tnNonpoastocks, tnTransnetformat, tnEdisnsdlearlypayin, tnDirectAPI, tnMarketHoursPayin, out loGrid, tcExchangeOperation,tcDdpiPoaid, tcDdpiPoacode, tnUccCompulsory);
        }
        
        /// <summary>
        /// Takes the XML file name and date only and returns the service's string.
        /// </summary>
        public string setPoastkupdate(string tcPoaxmlfile, System.DateTime tdPoadate) {
            return base.Channel.setPoastkupdate(tcPoaxmlfile, tdPoadate);
        }
        
        public Model.clsZipFile getMasterDtls() {
            return base.Channel.getMasterDtls();
        }
        
        /// <summary>
        /// tcDbfalias and tcMainstring are strings sent unchanged; tnDatasessionid is an int
        /// forwarded like the other session ids in this class.
        /// </summary>
        public Model.clsZipFile CompanyForExchange_Booktype(string tcExchangecode, string tcBooktypecode, int tnFullstkcode, string tcDbfalias, int tnIndexorder, int tnDatasessionid, string tcMainstring, int tnAngleselection) {
            return base.Channel.CompanyForExchange_Booktype(tcExchangecode, tcBooktypecode, tnFullstkcode, tcDbfalias, tnIndexorder, tnDatasessionid, tcMainstring, tnAngleselection);
        }
        
        /// <summary>
        /// Returns a string result for one trade's values; the doubles tnMarketrate, tnStrikeprice
        /// and tnQuantity are sent as given.
        /// </summary>
        public string ClientNetRateDtls(string tcExchcode, string tcExchangeoperation, string tcBooktypecode, int tnProductcode, string tcClientcode, string tcInternalclientcode, string tcScripcode, System.DateTime tdTransactiondate, string tcBuyselltype, double tnMarketrate, double tnStrikeprice, string tcInstrumenttype, double tnQuantity) {
            return base.Channel.ClientNetRateDtls(tcExchcode, tcExchangeoperation, tcBooktypecode, tnProductcode, tcClientcode, tcInternalclientcode, tcScripcode, tdTransactiondate, tcBuyselltype, tnMarketrate, tnStrikeprice, tcInstrumenttype, tnQuantity);
        }
        
        /// <summary>
        /// tnConvertqtystring is an int flag and tlClienttoclient a bool; the manual entry file
        /// name and the path are plain strings.
        /// </summary>
        public string SaveManualTransEntry(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcManualEntryFile, string tcOperation, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, int tnConvertqtystring, string tcMembercode, bool tlClienttoclient) {
            return base.Channel.SaveManualTransEntry(tcExchangecode, tcBooktypecode, tnSettlement, tcManualEntryFile, tcOperation, tdTransactiondate, tcFilepath, tcBooktype, tnConvertqtystring, tcMembercode, tlClienttoclient);
        }
        
        public Model.clsZipFile getMTCClientList(string tcMainstring, string tcOption) {
            return base.Channel.getMTCClientList(tcMainstring, tcOption);
        }
        
        /// <summary>
        /// Returns an int status; tlFinance and tdFinancedate are both sent whatever the other's
        /// value.
        /// </summary>
        public int getCheckLockStatus(string tcFieldname, string tcExchange, string tcBooktypecode, int tnVallan, string tcDbfalias, System.DateTime tdFinancedate, bool tlFinance) {
            return base.Channel.getCheckLockStatus(tcFieldname, tcExchange, tcBooktypecode, tnVallan, tcDbfalias, tdFinancedate, tlFinance);
        }
        
        /// <summary>
        /// FinUptoDate comes back as an out string, not a DateTime, so the caller must parse it if
        /// a date is needed.
        /// </summary>
        public Model.clsZipFile AutoPayVoucherDetails(out string FinUptoDate) {
            return base.Channel.AutoPayVoucherDetails(out FinUptoDate);
        }
        
        /// <summary>
        /// lcFirstex and lcSecondex are outs ahead of a long input list with four narration lines
        /// and many int switches; both outs are set by the same call, and same-typed neighbours
        /// must keep their order.
        /// </summary>
        public Model.clsZipFile payauto(out string lcFirstex, out string lcSecondex, System.DateTime tdVoucherdate, System.DateTime tdEffectivedate, System.DateTime tdLastdate, int tnDatasessionid, int tnIgnoreamount, string tcSeriescode, string tcBackend, int tnSeriescorrelate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, int tnSettleselect, int tnVoucherno, string tcCqddno, string tcClientcategory, string tcBankcode, int tnIncludefobal, string tcBranchFile, int tnClearbalance, int tnIncludemargin, int tnEntirebank, string tcClientbankcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashsettlementfilter, int tnEntireOperation, string tcOperationcode, int tnIgnoreAdhoc, int tnProducbreakup, int tnIgnoreNriclient, int tnNRILogic) {
            return base.Channel.payauto(out lcFirstex, out lcSecondex, tdVoucherdate, tdEffectivedate, tdLastdate, tnDatasessionid, tnIgnoreamount, tcSeriescode, tcBackend, tnSeriescorrelate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tnSettleselect, tnVoucherno, tcCqddno, tcClientcategory, tcBankcode, tnIncludefobal, tcBranchFile, tnClearbalance, tnIncludemargin, tnEntirebank, tcClientbankcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashsettlementfilter, tnEntireOperation, tcOperationcode, tnIgnoreAdhoc, tnProducbreakup, tnIgnoreNriclient, tnNRILogic);
        }
    }
}
