/*
 * Passes requests from callers straight to a remote MainReportsService over the WCF channel that
 * System.ServiceModel.ClientBase manages. Each method is a synchronous request/reply call that
 * hands its arguments over unchanged and in the declared order, then returns whatever the service
 * sends back. Most calls return a Model.clsZipFile and the rest a string, and several also hand
 * back strings or a list through out parameters filled from the same reply. The only state the
 * methods share is the inherited channel, so they all use the same endpoint and see the same open
 * or faulted state.
 */
namespace FenraTo.MainReportProxy
{
    using System;
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        
        /// <remarks/>
        public event System.EventHandler<getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getSettlementmasterwithtwodatesCompletedEventArgs> getSettlementmasterwithtwodatesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getOtherFirmSettlementmasterCompletedEventArgs> getOtherFirmSettlementmasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ContclifilterCompletedEventArgs> ContclifilterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ContdigitalclifilterCompletedEventArgs> ContdigitalclifilterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<derivativescontractCompletedEventArgs> derivativescontractCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getTrialBalanceDetailsCompletedEventArgs> getTrialBalanceDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getFinancialsummaryCompletedEventArgs> getFinancialsummaryCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getFinforSummaryCompletedEventArgs> getFinforSummaryCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> getcurrentandfuturedrcrCompleted;
        
        /// <remarks/>
        public string JvParamList(out Model.clsZipFile SaveFile, Model.JvImportparam vJvImportparam)
        {
            // Both results come from one reply: SaveFile is assigned from the channel's reply
            // before the string is returned. There is no try/catch, so communication and fault
            // exceptions from the service reach the caller directly.
            return base.Channel.JvParamList(out SaveFile, vJvImportparam);
        }
        
        /// <remarks/>
        public Model.clsZipFile getNCDClientBen()
        {
            // Accessing Channel makes ClientBase create the channel on first use, and the first
            // call through it can also open the client, so whichever method runs first may carry
            // that setup cost.
            return base.Channel.getNCDClientBen();
        }
        
        /// <remarks/>
        public string ImportMarginStatement(string tcFilename, string tcOptionName, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption, string tdBenDPID, string strSegment, string strExchange, int iIsMutual, string lcmainfilename)
        {
            // The whole list of Model.GetMarRiskMonitor items is serialized into the request, so
            // its length drives the message size. Four of the nine arguments are strings, and
            // swapping two of them would still compile and send the wrong values.
            return base.Channel.ImportMarginStatement(tcFilename, tcOptionName, tdTransactionDate, lstMarginOption, tdBenDPID, strSegment, strExchange, iIsMutual, lcmainfilename);
        }
        
        /// <remarks/>
        public Model.clsZipFile getNotionalProfitLossSummary(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter)
        {
            // All nine parameters after the int are strings, so the compiler cannot catch a client
            // filter placed in a scrip filter slot. The service receives them exactly as given.
            return base.Channel.getNotionalProfitLossSummary(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter);
        }
        
        /// <remarks/>
        public Model.clsZipFile PositionSquareOff(System.DateTime tdCurrentDate, System.DateTime tdMarketdate, System.DateTime tdIlliquiddate, System.DateTime tdPoadate, int tnpreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, int tnOnlySebimtf)
        {
            // The four DateTime values are serialized as given, including their Kind, and nothing
            // on this side converts them to a common time zone.
            return base.Channel.PositionSquareOff(tdCurrentDate, tdMarketdate, tdIlliquiddate, tdPoadate, tnpreviousyear, tnIgnoresebimtf, tnSebimtfproductcode, tnOnlySebimtf);
        }
        
        /// <remarks/>
        public Model.clsZipFile AutoPositionsqoff(System.DateTime tdTrandate, System.DateTime tdMarketdate, double tnMinbrokerage, double tnBrokpercent, double tnBelowmktpercent, string tcSqoffmethod, int tnMinSquareoffdebit, int tnPreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode)
        {
            // Mixes double and int arguments in a fixed order. This call and AutoPositionsqoffSave
            // are separate requests, and nothing in the client carries state from one to the
            // other.
            return base.Channel.AutoPositionsqoff(tdTrandate, tdMarketdate, tnMinbrokerage, tnBrokpercent, tnBelowmktpercent, tcSqoffmethod, tnMinSquareoffdebit, tnPreviousyear, tnIgnoresebimtf, tnSebimtfproductcode);
        }
        
        /// <remarks/>
        public string AutoPositionsqoffSave(System.DateTime tdDfTranDate, double tnMinBrok, double tnBrokPercentage, double tnSquareOFFValue, double tnBelowMktPercentage, string tcSquareOFFMethod, int tnIgnoreAmount, string lcXmlFileName)
        {
            // Takes an xml file name as a plain string. The client keeps no record of earlier
            // calls, so the caller must supply whatever name is sent.
            return base.Channel.AutoPositionsqoffSave(tdDfTranDate, tnMinBrok, tnBrokPercentage, tnSquareOFFValue, tnBelowMktPercentage, tcSquareOFFMethod, tnIgnoreAmount, lcXmlFileName);
        }
        
        /// <remarks/>
        public string InsertTransiFunds(string fileName, System.DateTime fundDate)
        {
            // Returns the service's string reply unchanged, and any meaning of that text is
            // decided by the service.
            return base.Channel.InsertTransiFunds(fileName, fundDate);
        }
        
        /// <remarks/>
        public Model.clsZipFile AutoposReconcile(System.DateTime tdTrandate)
        {
            // Like every method here, it blocks the calling thread until the reply arrives or the
            // binding's operation timeout elapses.
            return base.Channel.AutoposReconcile(tdTrandate);
        }
        
        /// <remarks/>
        public Model.clsZipFile getNBFCRegister(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            // Has the same parameter list as getNotionalRegister, so the two requests differ only
            // in the service operation invoked.
            return base.Channel.getNBFCRegister(tcSettlementfilter, tdStartdate, tdEnddate);
        }
        
        /// <remarks/>
        public Model.clsZipFile getNotionalRegister(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            // The start and end dates are separate values, and nothing here checks that the start
            // precedes the end, so a reversed range is forwarded as is.
            return base.Channel.getNotionalRegister(tcSettlementfilter, tdStartdate, tdEnddate);
        }
        
        /// <remarks/>
        public Model.clsZipFile getPledgeRegister(System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            // Only two dates are sent, and as with the other ranged calls this side neither
            // validates nor reorders them.
            return base.Channel.getPledgeRegister(tdStartdate, tdEnddate);
        }
        
        /// <remarks/>
        public Model.clsZipFile getCashEquivalentBalance(out string XMLFileName, out string ExpFileName, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnMargin, int tnCustodian, int tnNewformat, int tnSummaryfile, string tcCommodityfirmnumber, int tnExcludepro, string tcOption, int tnIncludefdrandepi, int tnOnlcommodityclients, string tcExchangeOperation, int tnGrossDebtorsCreditors)
        {
            // Two out strings come back alongside the zip, both assigned from the reply before
            // this method returns. Thirteen inputs follow, eight of them ints, so their order in
            // the contract is all that keeps each int in its intended slot.
            return base.Channel.getCashEquivalentBalance(out XMLFileName, out ExpFileName, tdStartdate, tdEnddate, tnMargin, tnCustodian, tnNewformat, tnSummaryfile, tcCommodityfirmnumber, tnExcludepro, tcOption, tnIncludefdrandepi, tnOnlcommodityclients, tcExchangeOperation, tnGrossDebtorsCreditors);
        }
        
        /// <remarks/>
        public Model.clsZipFile getImportedPOAStk(System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            // getImportedPOAStk and getDematRequestRegister take the same two dates and differ
            // only in the operation invoked.
            return base.Channel.getImportedPOAStk(tdStartdate, tdEnddate);
        }
        
        /// <remarks/>
        public Model.clsZipFile getDematRequestRegister(System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            // A null reply from the service is returned to the caller as null.
            return base.Channel.getDematRequestRegister(tdStartdate, tdEnddate);
        }
        
        /// <remarks/>
        public Model.clsZipFile getDosPledgeRegister(out string p_Output, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOrderDataby, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnOnlyError)
        {
            // p_Output is written from the reply, so it holds a value only after the call returns
            // normally. If the call throws, nothing from the reply reaches it.
            return base.Channel.getDosPledgeRegister(out p_Output, tdStartdate, tdEnddate, tcOrderDataby, tnFileType, tncopies, tcfilename, OptionType, tnOnlyError);
        }
        
        /// <remarks/>
        public Model.clsZipFile getDosNBFCRegister(out string p_OutputType, System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType)
        {
            // Shares its signature with getDosNotionalRegister. tdTransactionDate is sent in
            // addition to the start and end dates, so three dates travel with this request.
            return base.Channel.getDosNBFCRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
        }
        
        /// <remarks/>
        public Model.clsZipFile getDosNotionalRegister(out string p_OutputType, System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType)
        {
            // p_OutputType is filled from the reply in the same way as in getDosNBFCRegister.
            return base.Channel.getDosNotionalRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
        }
        
        /// <remarks/>
        public string SaveDematReqRegister(string tcDematReqFile, System.DateTime tdTransactiondate, string OptionType)
        {
            // Only the file name string is sent, not the contents of any file.
            return base.Channel.SaveDematReqRegister(tcDematReqFile, tdTransactiondate, OptionType);
        }
        
        /// <remarks/>
        public Model.clsZipFile getSchedule(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision)
        {
            // Takes the same seventeen inputs as getBalanceSheet and getProfitloss, without their
            // trailing PreFinancialYear string, and also returns tcXMLFileName through out.
            return base.Channel.getSchedule(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision);
        }
        
        /// <remarks/>
        public Model.clsZipFile getBalanceSheet(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear)
        {
            // Has the same parameter list as getProfitloss. The branch, zone, region and exchange
            // settings alternate int and string, so the compiler catches a shift by one place but
            // not a swap of two filters of the same type, such as tcBranchfilter with
            // tcZoneFilter.
            return base.Channel.getBalanceSheet(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
        }
        
        /// <remarks/>
        public Model.clsZipFile getProfitloss(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear)
        {
            // Forwards the same nineteen arguments, the out name included, as getBalanceSheet but
            // to a different service operation.
            return base.Channel.getProfitloss(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
        }
        
        /// <remarks/>
        public Model.clsZipFile getSttClientSearch(int tnAngleSelection, string tcFilterString, int tnIgnoreconfirm)
        {
            // tcFilterString is neither parsed nor validated here and travels to the service as
            // text.
            return base.Channel.getSttClientSearch(tnAngleSelection, tcFilterString, tnIgnoreconfirm);
        }
        
        /// <remarks/>
        public Model.clsZipFile getCourierMasterSearch(string tcFilterString, string tcOptionType)
        {
            return base.Channel.getCourierMasterSearch(tcFilterString, tcOptionType);
        }
        
        /// <remarks/>
        public Model.clsZipFile getDebitCreditNoteDetails(string tcOpType, string tcMainstring)
        {
            return base.Channel.getDebitCreditNoteDetails(tcOpType, tcMainstring);
        }
        
        /// <remarks/>
        public Model.clsZipFile getCashBankClient(string tcMainstring)
        {
            return base.Channel.getCashBankClient(tcMainstring);
        }
        
        /// <remarks/>
        public Model.clsZipFile Financedigitalclifilter(string tcClientFilter, int tnSortorder, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyclients, int tnAngleselection, string tcClientnamefilter, string tcDigitalprovider, int tnMergeclientmargin, int tnPrintacctwithouttran, int tnIgnoreinactiveclient, string tcFileLocation)
        {
            // tcFileLocation is sent as a string among twelve arguments, and no file at that
            // location is read or written on this side.
            return base.Channel.Financedigitalclifilter(tcClientFilter, tnSortorder, tdStartdate, tdEnddate, tnOnlyclients, tnAngleselection, tcClientnamefilter, tcDigitalprovider, tnMergeclientmargin, tnPrintacctwithouttran, tnIgnoreinactiveclient, tcFileLocation);
        }
        
        /// <remarks/>
        public Model.clsZipFile GetFinanceDematConfDetails()
        {
            return base.Channel.GetFinanceDematConfDetails();
        }
        
        /// <remarks/>
        public Model.clsZipFile getClientPrintInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients)
        {
            // Has the same eleven parameters as getClientEmailInformation, and tcAngleSelection is
            // an int in this method and its two neighbours.
            return base.Channel.getClientPrintInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
        }
        
        /// <remarks/>
        public Model.clsZipFile getClientEmailInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients)
        {
            return base.Channel.getClientEmailInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
        }
        
        /// <remarks/>
        public Model.clsZipFile getClientFDInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularExchange, string tcExchangecode, string tcMainString, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients)
        {
            // Inserts tcMainString between tcExchangecode and tnPrintacctwithouttran. Leaving it
            // out when adapting a call from the print or email variants would put an int into a
            // string slot and fail to compile.
            return base.Channel.getClientFDInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularExchange, tcExchangecode, tcMainString, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
        }
        
        /// <remarks/>
        public Model.clsZipFile GetHoldingStatementDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, int tnIncludenotionalentries, int tnAngleSelection, string tcClientfilter, int tnchkIncomplete, string lcOptionType)
        {
            // The dates and filters go in the order start, end, beneficiary, scrip.
            // DematTransactionReconciliation uses the same order, then adds tcDematfilter and a
            // final Option string.
            return base.Channel.GetHoldingStatementDetails(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tnIncludenotionalentries, tnAngleSelection, tcClientfilter, tnchkIncomplete, lcOptionType);
        }
        
        /// <remarks/>
        public Model.clsZipFile DematTransactionReconciliation(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, string tcDematfilter, string Option)
        {
            return base.Channel.DematTransactionReconciliation(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tcDematfilter, Option);
        }
        
        /// <remarks/>
        public Model.clsZipFile Contractregister(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptiontyp)
        {
            return base.Channel.Contractregister(tdStartdate, tdEnddate, tcOptiontyp);
        }
        
        /// <remarks/>
        public Model.clsZipFile getDosContractregister(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy)
        {
            // OrderBy is an int here, while the comparable ordering argument of
            // getDosPledgeRegister, tcOrderDataby, is a string.
            return base.Channel.getDosContractregister(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy);
        }
        
        /// <remarks/>
        public Model.clsZipFile getCBCode(long tnBatchnumber)
        {
            // The batch number is a long, while PaymentBatchReInitilizaion and
            // SetPaymentBatchReInitilizaion take an int batch. A value above 2147483647 can be
            // sent here but cannot be passed to those two.
            return base.Channel.getCBCode(tnBatchnumber);
        }
        
        /// <remarks/>
        public Model.clsZipFile Chequedetails(out string p_error, string tcStartchequeno, string tcEndchequeno, string tcExportcriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStartPhysicalno, string tcCashbankcode, string tcRtgsExportFormat, string tcAcceptedmode, Model.PaymentDetailsSC _PaymentDetailsSC, int tnchqprintforreversal)
        {
            // p_error arrives from the reply together with the zip. _PaymentDetailsSC is
            // serialized into the request at the moment of the call, so later changes to that
            // object do not reach the service.
            return base.Channel.Chequedetails(out p_error, tcStartchequeno, tcEndchequeno, tcExportcriteria, tdStartdate, tdEnddate, tnStartPhysicalno, tcCashbankcode, tcRtgsExportFormat, tcAcceptedmode, _PaymentDetailsSC, tnchqprintforreversal);
        }
        
        /// <remarks/>
        public Model.clsZipFile Chequeexport(out System.Collections.Generic.List<string> FilePath, string lstDetailsFile, out string vBatchResult)
        {
            // The single input sits between two out values, FilePath first and vBatchResult last,
            // and both are filled from one reply. FilePath is a List<string>, the same type
            // createChequeZip accepts.
            return base.Channel.Chequeexport(out FilePath, lstDetailsFile, out vBatchResult);
        }
        
        /// <remarks/>
        public Model.clsZipFile createChequeZip(System.Collections.Generic.List<string> lstFiles)
        {
            // The whole list is serialized into the request, and an empty list is still sent,
            // leaving its handling to the service.
            return base.Channel.createChequeZip(lstFiles);
        }
        
        /// <remarks/>
        public Model.clsZipFile getChequeDetails(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcMainString, string lcOownCode)
        {
            return base.Channel.getChequeDetails(ldStartDate, ldEndDate, lcMainString, lcOownCode);
        }
        
        /// <remarks/>
        public Model.clsZipFile PaymentBatchReInitilizaion(int tnBatch, out string tcXmlfilename)
        {
            // The out tcXmlfilename comes last, after the int batch number, and its name and type
            // match the first parameter of SetPaymentBatchReInitilizaion.
            return base.Channel.PaymentBatchReInitilizaion(tnBatch, out tcXmlfilename);
        }
        
        /// <remarks/>
        public string SetPaymentBatchReInitilizaion(string tcXmlfilename, int tnBatch)
        {
            // Takes the file name first and the batch second, the reverse of
            // PaymentBatchReInitilizaion's order. The client keeps no link between the two calls
            // beyond the values the caller passes.
            return base.Channel.SetPaymentBatchReInitilizaion(tcXmlfilename, tnBatch);
        }
    }
}
