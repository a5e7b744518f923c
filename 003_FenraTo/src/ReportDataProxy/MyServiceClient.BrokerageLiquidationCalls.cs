/*
 * Forwards report and file-generation requests to the remote MyService contract over WCF.
 * MyServiceClient is a partial class deriving from ClientBase<MyService>. Each method in this part
 * passes its arguments, in declared order, to base.Channel and returns whatever the channel
 * returns, including out and ref values; it does no checking, caching or conversion of its own.
 * Because base.Channel is the typed proxy that ClientBase builds, all these calls share one
 * endpoint, binding and open/faulted state, so once the client faults every call here throws. Each
 * call blocks until the service replies, faults or the binding's timeout elapses.
 */
namespace FenraTo.ReportDataProxy {
    using Model;
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using System.ComponentModel;

    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        /// <summary>
        /// Sends the inputs to the service in the same order they are declared. p_OutputType is
        /// filled from the reply, so the caller can read it only after the call returns normally.
        /// Several parameters share the string type, so swapping tcStartCode and tcEndCode here
        /// would still compile but would send the range reversed.
        /// </summary>
        public Model.clsZipFile GetDosNormalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) {
            return base.Channel.GetDosNormalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
        }
        
        /// <summary>
        /// Carries ten int inputs. Nothing but position keeps tnHairCutApply, tnPOA_Value,
        /// tnPPOA_Value and tnExposureMargin_Value apart, so when the argument list is edited, keep
        /// it in step with the parameter list. The compiler cannot catch a swap between values of
        /// the same type.
        /// </summary>
        public Model.clsZipFile GetMarginDosDeclaration(out string p_OutputType, string tcDatasetFilenm, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, System.DateTime tdTransactionDate, int tnCustomFormat, int tnHairCutApply, int tnPOA_Value, int tnPPOA_Value, int tnExposureMargin_Value, int tnMasterAsAddition, string tcOutputFormat, int tnSortingOrder, string tcSpecialMessage, int tnLatestCircular) {
            return base.Channel.GetMarginDosDeclaration(out p_OutputType, tcDatasetFilenm, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tdTransactionDate, tnCustomFormat, tnHairCutApply, tnPOA_Value, tnPPOA_Value, tnExposureMargin_Value, tnMasterAsAddition, tcOutputFormat, tnSortingOrder, tcSpecialMessage, tnLatestCircular);
        }
        
        /// <summary>
        /// Has the same shape as GetDosSetupAccountsMaster and GetDosDealerMaster: main string,
        /// file name, copies, file type and firm name. The service operation called is the only
        /// difference between the three.
        /// </summary>
        public Model.clsZipFile GetDosFamilyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosFamilyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Differs from GetDosFamilyMaster only by the extra lcSubString, which travels between
        /// lcMainString and tcfilename.
        /// </summary>
        public Model.clsZipFile GetDosSubFamilyMaster(out string p_OutputType, string lcMainString, string lcSubString, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosSubFamilyMaster(out p_OutputType, lcMainString, lcSubString, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Passes the five inputs straight through. No empty or null check happens here, so such
        /// values reach the service as given.
        /// </summary>
        public Model.clsZipFile GetDosSetupAccountsMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosSetupAccountsMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Has the same parameter list as GetDosNormalBrokerage and GetDosTurnOverBrokerage. The
        /// method chosen, not any argument, decides which service operation runs.
        /// </summary>
        public Model.clsZipFile GetDosDeliveryBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) {
            return base.Channel.GetDosDeliveryBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
        }
        
        /// <summary>
        /// Uses the seven-parameter shape without tcOptionType. GetDosTerminalBrokerage,
        /// GetDosCarryForwardBrokerage, GetDosClientScripBrokerage, GetDosOptionWriterBrokerage and
        /// GetDosConsolidatedScripBrokerage share this shape.
        /// </summary>
        public Model.clsZipFile GetDosBrokerageSharing(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosBrokerageSharing(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// Same pass-through shape as GetDosFamilyMaster. p_OutputType is set only from the service
        /// reply.
        /// </summary>
        public Model.clsZipFile GetDosDealerMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosDealerMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// After tcFirmname come five strings in a row: tcOrderBy, lcStartCode, lcEndCode,
        /// lcStartName and lcEndName. Their order is the only thing that tells the service which is
        /// which.
        /// </summary>
        public Model.clsZipFile GetDosCashCompanyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName) {
            return base.Channel.GetDosCashCompanyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, tcOrderBy, lcStartCode, lcEndCode, lcStartName, lcEndName);
        }
        
        /// <summary>
        /// Same argument order as GetDosBrokerageSharing. Only the operation name on the channel
        /// differs.
        /// </summary>
        public Model.clsZipFile GetDosTerminalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosTerminalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// Forwards the shared seven-argument shape unchanged.
        /// </summary>
        public Model.clsZipFile GetDosCarryForwardBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosCarryForwardBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// Keeps tcOptionType as the last input, the same position it has in GetDosNormalBrokerage
        /// and GetDosDeliveryBrokerage.
        /// </summary>
        public Model.clsZipFile GetDosTurnOverBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) {
            return base.Channel.GetDosTurnOverBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
        }
        
        /// <summary>
        /// Forwards the shared seven-argument shape. The start and end codes are passed as given,
        /// with no ordering check.
        /// </summary>
        public Model.clsZipFile GetDosClientScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosClientScripBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// Plain pass-through of the same seven arguments to the service.
        /// </summary>
        public Model.clsZipFile GetDosOptionWriterBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosOptionWriterBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// Plain pass-through. p_OutputType comes back from the service alongside the returned
        /// object.
        /// </summary>
        public Model.clsZipFile GetDosConsolidatedScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosConsolidatedScripBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// The longest list in this part mixes five DateTime values (tdStartdate, tdEnddate,
        /// tdSpandate, tdPoadate, tdMarketdate) with many int flags and string filters. tnOrderBy
        /// is declared as a string and PreFinancialYear as a string, so both are forwarded as text.
        /// Every argument is positional, so an insertion must go at the same place in both the
        /// signature and the call.
        /// </summary>
        public Model.clsZipFile GetDosClientControl(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips) {
            return base.Channel.GetDosClientControl(out p_OutputType, tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
        }
        
        /// <summary>
        /// Has no out parameter; the returned object is the only result. tcDbfalias sits after
        /// tcBranchFilter here, which differs from its position in getCrossmonth and
        /// getExtraLevies.
        /// </summary>
        public Model.clsZipFile GetTurnover(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientcode) {
            return base.Channel.GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientcode);
        }
        
        /// <summary>
        /// Opens with tnEntireDate and then follows much the same order as GetTurnover. tcDbfalias
        /// comes right after tcBackend here, and tnPreviousyear and tnInclstkprice are extra, so
        /// argument lists cannot be copied between the two methods.
        /// </summary>
        public Model.clsZipFile getCrossmonth(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType) {
            return base.Channel.getCrossmonth(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, tcSorting, OptType);
        }
        
        /// <summary>
        /// tnProductcode is declared as a string and is forwarded as text. The exchange, book type
        /// and settlement inputs follow the same order as getCrossmonth without tnEntireDate.
        /// </summary>
        public Model.clsZipFile getExtraLevies(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode) {
            return base.Channel.getExtraLevies(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
        }

        #region PoolBenTransfer
        
        /// <summary>
        /// Has two out values, both filled from the reply: tblInstruction first and tcNseXmlfile
        /// near the end. tnUccInstruction is an ordinary input that follows the second out.
        /// </summary>
        public Model.clsZipFile GetBeneficiaryToClient(out string tblInstruction, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, out string tcNseXmlfile, int tnUccInstruction) {
            return base.Channel.GetBeneficiaryToClient(out tblInstruction, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, out tcNseXmlfile, tnUccInstruction);
        }
        #endregion
        /// <summary>
        /// The only method here that returns List&lt;Model.clsZipFile&gt; rather than a single
        /// object. The caller gets back whatever list the service sends.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> getBenToPoolDosFile(string cOutputFileName, string BenToPoolFile, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState, string ListFileName, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory) {
            return base.Channel.getBenToPoolDosFile(cOutputFileName, BenToPoolFile, tnNoOfCopies, tcCompnayName, tcAction, vUserState, ListFileName, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory);
        }
        
        /// <summary>
        /// WarningMsg is returned through out. tcNseXmlfile is an input here and has the same name
        /// and type as the out value of GetBeneficiaryToClient. SerialMaxEntries is a string, not a
        /// number.
        /// </summary>
        public Model.clsZipFile GetBenToPoolExport(out string WarningMsg, string ListFileName, string BentopoolFile, string SerialMaxEntries, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin) {
            return base.Channel.GetBenToPoolExport(out WarningMsg, ListFileName, BentopoolFile, SerialMaxEntries, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
        }

        /// <summary>
        /// Returns a string rather than a clsZipFile. The tcInstruction list of
        /// GetBeneficiaryToPool items is sent with the request, and this method does not check it
        /// for null or empty.
        /// </summary>
        public string bentopoolnotional(string tcFilename, int tnNotionalentries, string tcBentopoolxmlfile, System.Collections.Generic.List<Model.GetBeneficiaryToPool> tcInstruction, System.DateTime tdTransactiondate, string tcBackend, System.DateTime tdExecutiondate, string tcDepository, string tcTransfercritieria, string tcBentopoolsettlementfilter) {
            return base.Channel.bentopoolnotional(tcFilename, tnNotionalentries, tcBentopoolxmlfile, tcInstruction, tdTransactiondate, tcBackend, tdExecutiondate, tcDepository, tcTransfercritieria, tcBentopoolsettlementfilter);
        }
        
        /// <summary>
        /// Takes two DateTime values, tdExecutiondate and tdTransDate, which are separated by six
        /// other inputs. There is no out value; the result comes only from the return.
        /// </summary>
        public Model.clsZipFile GetDeliveryPositinDet(string tcSlipbookxmlfile, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOrderby, string tcInstructiontype, int tnProductBreakup, System.DateTime tdTransDate) {
            return base.Channel.GetDeliveryPositinDet(tcSlipbookxmlfile, tcDpid, tcDepository, tdExecutiondate, tcCashsettlementfilter, tcExcashsettlementfilter, tcOrderby, tcInstructiontype, tnProductBreakup, tdTransDate);
        }
        
        /// <summary>
        /// lnExtraBlankLine and tnNoOfCopies are the only int inputs. The other values are strings
        /// apart from the two DateTime values, which are forwarded in the order execution date then
        /// transaction date.
        /// </summary>
        public Model.clsZipFile getDelPosDosFile(string cOutputFileName, int tnNoOfCopies, string ListFileName, string tcAction, string vUserState, string DpName, System.DateTime tdExecutiondate, System.DateTime tdTransactiondate, string DpID, string Depository, string Address, int lnExtraBlankLine, string tcInstructionType) {
            return base.Channel.getDelPosDosFile(cOutputFileName, tnNoOfCopies, ListFileName, tcAction, vUserState, DpName, tdExecutiondate, tdTransactiondate, DpID, Depository, Address, lnExtraBlankLine, tcInstructionType);
        }
        
        /// <summary>
        /// tcTransactionDate is declared as a DateTime despite its prefix, so it is sent as a date
        /// value.
        /// </summary>
        public Model.clsZipFile DosDelBrokChkFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate) {
            return base.Channel.DosDelBrokChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
        }
        
        /// <summary>
        /// A single settlement filter string is the whole request.
        /// </summary>
        public Model.clsZipFile getDeliverybrokeragecheck(string tcSettlementfilter) {
            return base.Channel.getDeliverybrokeragecheck(tcSettlementfilter);
        }
        
        /// <summary>
        /// p_Error is a ref value. The caller's value is sent to the service, and the caller's
        /// variable is then replaced with the value in the reply.
        /// </summary>
        public Model.clsZipFile Liquidationletter(int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring, ref string p_Error) {
            return base.Channel.Liquidationletter(tnAngleselection, tnTampleteField, tcMainstring, tcSubstring, ref p_Error);
        }
        
        /// <summary>
        /// Differs from Liquidationletter in its outputs: there is no p_Error, and the service
        /// hands back tcXMLFileName through out instead.
        /// </summary>
        public Model.clsZipFile Liquidationletter_WPF(out string tcXMLFileName, int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring) {
            return base.Channel.Liquidationletter_WPF(out tcXMLFileName, tnAngleselection, tnTampleteField, tcMainstring, tcSubstring);
        }
        
        /// <summary>
        /// Takes no arguments and returns the service's string unchanged.
        /// </summary>
        public string GetLiqLayoutDetail() {
            return base.Channel.GetLiqLayoutDetail();
        }
        
        /// <summary>
        /// Returns a string and also a file name through out.
        /// </summary>
        public string GetLiqLayoutDetail_WPF(out string tcFileName) {
            return base.Channel.GetLiqLayoutDetail_WPF(out tcFileName);
        }
        
        /// <summary>
        /// Yields two results, the returned string and pResult. pResult is sent in and then
        /// overwritten with the service's value.
        /// </summary>
        public string SendLiquidationLetterMail(string reportTypeName, ref string pResult) {
            return base.Channel.SendLiquidationLetterMail(reportTypeName, ref pResult);
        }
        
        /// <summary>
        /// All inputs travel inside the one _param object.
        /// </summary>
        public Model.clsZipFile GetSpanLatepayPDF(Model.ModBreakupParamSC _param) {
            return base.Channel.GetSpanLatepayPDF(_param);
        }
        
        /// <summary>
        /// Sends lstPoaToNbfcBen with the request as given, without a null or empty check.
        /// tcSerialNo is a string.
        /// </summary>
        public Model.clsZipFile getPoaToNbfcBenDosFile(string tcDpId, string tcDepository, string tcAction, System.DateTime tdExecutiondate, string tcSerialNo, int tnNoOfCopies, string tcFileName, System.Collections.Generic.List<Model.getPOAtoNBFCBeneficiary> lstPoaToNbfcBen) {
            return base.Channel.getPoaToNbfcBenDosFile(tcDpId, tcDepository, tcAction, tdExecutiondate, tcSerialNo, tnNoOfCopies, tcFileName, lstPoaToNbfcBen);
        }
        
        /// <summary>
        /// Only the location string crosses to the service. No file is read in this process.
        /// </summary>
        public Model.clsZipFile FiletoClszip(string mZipFileLocation) {
            return base.Channel.FiletoClszip(mZipFileLocation);
        }
        
        /// <summary>
        /// Forwards the single _Param object unchanged.
        /// </summary>
        public Model.clsZipFile SebiMTFDatFiles(Model.ModTurnoverSC _Param) {
            return base.Channel.SebiMTFDatFiles(_Param);
        }
        
        /// <summary>
        /// p_opType is filled from the reply together with the returned object.
        /// </summary>
        public Model.clsZipFile getEmailReport(out string p_opType, Model.modSMSDetailReportparam vmodSMSDetailReportparam) {
            return base.Channel.getEmailReport(out p_opType, vmodSMSDetailReportparam);
        }
        
        /// <summary>
        /// tcXMLFileName is set from the reply. _Param is the only input.
        /// </summary>
        public Model.clsZipFile getNBFCLedgerStock(out string tcXMLFileName, Model.ModBankSumParamSC _Param) {
            return base.Channel.getNBFCLedgerStock(out tcXMLFileName, _Param);
        }
        
        /// <summary>
        /// Three model objects are sent, and an XML file name comes back through out.
        /// </summary>
        public Model.clsZipFile getCashDerFinPortRpt(out string tcXMLFileName, Model.CashDerFinPortfolioSC _Param, Model.FinanceFilterCriteria objmod, Model.FinancialGridFilter objFilterOfGrid) {
            return base.Channel.getCashDerFinPortRpt(out tcXMLFileName, _Param, objmod, objFilterOfGrid);
        }
        
        /// <summary>
        /// filepath is an out value. The date range dtpFromDate to dtpToDate is passed without
        /// checking that the start comes before the end.
        /// </summary>
        public Model.clsZipFile getClientATGSEntirePDF(out string filepath, string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis) {
            return base.Channel.getClientATGSEntirePDF(out filepath, tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis);
        }
        
        /// <summary>
        /// There is no out value. tnFees is the only int input, and the two DateTime values bound
        /// the range.
        /// </summary>
        public Model.clsZipFile getNSDLVoucherDetails(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, int tnFees, System.DateTime tdStartDt, System.DateTime tdEndDt) {
            return base.Channel.getNSDLVoucherDetails(tcNSDL_CDSL, tcFinYear, tcVoucherNo, tcClientCode, tnFees, tdStartDt, tdEndDt);
        }
        /// <summary>
        /// tlIgnorebroughtforward is the only bool parameter in this part; every other flag here is
        /// an int. tcXMLFileName comes back through out.
        /// </summary>
        public Model.clsZipFile getClientAGTSReport(out string tcXMLFileName, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleSelection, string tcMainString, string tcSubString, int tnIgnoreexchange, string tcHavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, string tcScripfilter, int tnNonemailclientonly, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname) {
            return base.Channel.getClientAGTSReport(out tcXMLFileName, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleSelection, tcMainString, tcSubString, tnIgnoreexchange, tcHavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcProductfilter, tcScripfilter, tnNonemailclientonly, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
        }
        
        /// <summary>
        /// Nothing in this part raises this event. A handler attached to it runs only when the
        /// class invokes it.
        /// </summary>
        public event System.EventHandler<BillSummary1CompletedEventArgs> BillSummary1Completed;
        
        /// <summary>
        /// Uses the plain AsyncCompletedEventArgs, so subscribers get only the Error, Cancelled and
        /// UserState values, with no result payload.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveReportTemplateCompleted;
        
        /// <summary>
        /// Declared here with no invocation in this part. Its arguments type carries the completed
        /// result.
        /// </summary>
        public event System.EventHandler<BillSummaryCompletedEventArgs> BillSummaryCompleted;
        
        /// <summary>
        /// Event for a completed report-name request. This part adds no raiser.
        /// </summary>
        public event System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompleted;

        /// <summary>
        /// Declared alongside GetNotionalEmailSendCompleted. Neither is invoked in this part.
        /// </summary>
        public event System.EventHandler<GetNotionalReportNameCompletedEventArgs> GetNotionalReportNameCompleted;

        /// <summary>
        /// The last of the completion events. Handlers run only when the event is raised.
        /// </summary>
        public event System.EventHandler<GetNotionalEmailSendCompletedEventArgs> GetNotionalEmailSendCompleted;
    }
}
