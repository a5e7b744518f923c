/*
 * Forwards report, master-data and transfer requests from the client to the remote
 * QuanevoDataService contract through a WCF client derived from ClientBase<QuanevoDataService>.
 * Each method hands its arguments, unchanged and in the same order, to the inherited Channel and
 * returns whatever the service replies. Most replies are clsZipFile objects, returned as received
 * with no unpacking. A few methods return strings such as report names, and SendEmail returns
 * nothing. The methods share only the inherited channel, so calls are independent. Several groups
 * pair a query with a DosFile or ReportName call that takes the same criteria type, and out and
 * ref values come from the service reply while any channel failure reaches the caller unhandled.
 */
namespace FenraTo.QueryDataProxy {
    using Model;
    using System;
    using System.CodeDom.Compiler;
    using System.ServiceModel;
    using System.Collections.Generic;
    using Model;
    using TalteTra;
    using System.Windows.Forms;
    using System.Windows;
    using System.Xml.Serialization;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {

        #region Get Settlement Details
        /// <summary>
        /// Passes the data session id first and the angle selection second, while
        /// getShortageDelivery takes the same two ints in the opposite order. Each forwarded list
        /// must match its own contract operation, because swapping two ints compiles cleanly and
        /// sends each value into the other's slot.
        /// </summary>
        public clsZipFile getSettlementDetails(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string OptionName) {
            return base.Channel.getSettlementDetails(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, OptionName);
        }
        #endregion

        #region ShortageDelivery
        /// <summary>
        /// Sends the whole ShortageDeliveryEntity as one argument, so added criteria travel inside
        /// the entity without changing this signature. The entity is serialized into the request,
        /// so changes the service makes to its copy do not flow back into the caller's object.
        /// </summary>
        public Model.clsZipFile getProbableShortage(Model.ShortageDeliveryEntity param) {
            return base.Channel.getProbableShortage(param);
        }

        /// <summary>
        /// Forwards eighteen positional arguments, thirteen of them strings. Transposing two
        /// filters, for example tcPhysicalfilter and tcDematfilter, would still compile and would
        /// silently send each filter in the other's place, so any edit here has to keep the order
        /// identical to the contract.
        /// </summary>
        public Model.clsZipFile getShortageDelivery(int tnAngleselection, int tnDatasessionid, string tcBackEnd, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcExcelFileName, string tcFirmFilter, string tcProductfilter, System.DateTime tdMarketdate) {
            return base.Channel.getShortageDelivery(tnAngleselection, tnDatasessionid, tcBackEnd, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcExcelFileName, tcFirmFilter, tcProductfilter, tdMarketdate);
        }

        /// <summary>
        /// Takes the same ShortageDeliveryEntity type as getProbableShortage, so one populated
        /// entity can be passed to the query and then to this file request.
        /// </summary>
        public clsZipFile getShortDeliveryDosFile(ShortageDeliveryEntity objShortageDeliveryEntity) {
            return base.Channel.getShortDeliveryDosFile(objShortageDeliveryEntity);
        }

        /// <summary>
        /// The probable-shortage counterpart of getShortDeliveryDosFile, with the identical
        /// single-entity argument and a clsZipFile reply.
        /// </summary>
        public clsZipFile getProbableShortDosFile(ShortageDeliveryEntity objShortageDeliveryEntity) {
            return base.Channel.getProbableShortDosFile(objShortageDeliveryEntity);
        }

        /// <summary>
        /// Returns the service's string unchanged. If the reply carries a null name, the caller
        /// receives null and must handle it before building a file path or caption from it.
        /// </summary>
        public string GetShortageReportName(ShortageDeliveryEntity objShortageDeliveryEntity) {
            return Channel.GetShortageReportName(objShortageDeliveryEntity);
        }

        #endregion        

        #region Get All Companies
        /// <summary>
        /// Sends no arguments, so the reply depends wholly on data held by the service.
        /// </summary>
        public clsZipFile getAllCompanies() {
            return base.Channel.getAllCompanies();
        }
        #endregion

        #region Get Beneficiary master data
        /// <summary>
        /// Also parameterless, with the reply returned exactly as the channel delivers it.
        /// </summary>
        public clsZipFile getBenMaster() {
            return base.Channel.getBenMaster();            
        }
        #endregion        

        #region Stock Across Beneficiary
        /// <summary>
        /// Forwards thirty-one arguments. Four DateTime values sit together near the start and
        /// tdIlliquiddate sits after the int flags. DateTime is a value type, so a caller that
        /// leaves one unset sends DateTime.MinValue rather than null, and the service receives that
        /// date.
        /// </summary>
        public clsZipFile getStockAcrossBeneficiary(string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, string ExcelFileName, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients) {
            return base.Channel.getStockAcrossBeneficiary(tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, ExcelFileName,tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
        }
        #endregion
        #region Beneficiary POA
        /// <summary>
        /// Shares the tail of getStockAcrossBeneficiary's parameter list. It adds four output
        /// settings in front (ctxtFilename, p_OutputType, tnCopies, telnoFen), and in the slot
        /// where that method takes ExcelFileName it passes the BeneficiaryPOAStockEntity o.
        /// </summary>
        public clsZipFile getBeneficiaryPOADosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, Model.BeneficiaryPOAStockEntity o, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients) {
            return base.Channel.getBeneficiaryPOADosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring,tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring,o, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
        }

        #endregion
        #region ClientControl Methods

        /// <summary>
        /// Forwards an angle selection and one filter string with no local checks, so an empty or
        /// null filter reaches the service as given.
        /// </summary>
        public clsZipFile getClientAccFilter(int tnAngleselection, string lcFilter) {
            return base.Channel.getClientAccFilter(tnAngleselection, lcFilter);
        }
        /// <summary>
        /// Parameterless, with the reply returned as received.
        /// </summary>
        public clsZipFile ClientControlDetails() {
            return base.Channel.ClientControlDetails();
        }

        /// <summary>
        /// Parameterless like ClientControlDetails, returning the service's clsZipFile directly.
        /// </summary>
        public clsZipFile ClientControlExchPref() {
            return base.Channel.ClientControlExchPref();
        }

        /// <summary>
        /// tnAboveage is the only double here. tdMarketdate and tdSpandate are adjacent DateTime
        /// parameters, so exchanging them compiles and shifts each date into the other's meaning.
        /// </summary>
        public clsZipFile Clientcontrolbreakup(int tnAngleselection, string tcMainstring, string tcSubstring, string tcFirmFilter, System.DateTime tdPoadate, int tnProductgroup, string tcClientcode, string tcBranchcode, int tnIgnorecusaaccount, double tnAboveage, DateTime tdMarketdate,DateTime tdSpandate) {
            return base.Channel.Clientcontrolbreakup(tnAngleselection, tcMainstring, tcSubstring, tcFirmFilter, tdPoadate, tnProductgroup, tcClientcode, tcBranchcode, tnIgnorecusaaccount, tnAboveage, tdMarketdate, tdSpandate);
        }

        /// <summary>
        /// The out string p_OutputType is filled from the reply message. If the channel throws, the
        /// caller's variable receives no new value, so it is usable only after a normal return.
        /// </summary>
        public clsZipFile ClientControl(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips) {
            return base.Channel.ClientControl(out p_OutputType,tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter,tdMarketdate,tnUptodate,PreFinancialYear,tnApprovedscrips);
        }       
        
        /// <summary>
        /// Matches ClientControl up to tcBranchfilter and then inserts eleven exchange-order and
        /// print arguments (tcFirstExch through tcFirmname) before tcFamilyfilter. ClientControl
        /// places tcFamilyfilter directly after tcBranchfilter, and tnOrderBy is declared as a
        /// string here despite its prefix.
        /// </summary>
        public clsZipFile GetDosClientControl(out string p_OutputType, DateTime tdStartdate, DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter,
                                        string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips) {

            return base.Channel.GetDosClientControl(out p_OutputType, tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter,
                                        tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname,tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
        }

        /// <summary>
        /// Same inputs as getContConfPDFClientList, plus a leading out tcFileName taken from the
        /// reply. The two wrappers therefore differ only in that returned name.
        /// </summary>
        public clsZipFile getClientList(out string tcFileName, int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract,DateTime tdTransDate) {
            return base.Channel.getClientList(out tcFileName, _Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract,tdTransDate);
        }

        /// <summary>
        /// Same thirteen inputs as getClientList without the out file name, forwarded in the same
        /// order.
        /// </summary>
        public clsZipFile getContConfPDFClientList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, DateTime tdTransDate) {
            return base.Channel.getContConfPDFClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
        }

        #endregion

        #region NotionalProfitLoss Methods
        
        public event EventHandler< StockrecoCompletedEventArgs> StockrecoCompleted;

        /// <summary>
        /// The first nine parameters match getTransactions in type and order. The three bools close
        /// the list, so a positional mix-up among them, for example passing IsSMS where tlIncludebf
        /// belongs, would compile unnoticed.
        /// </summary>
        public clsZipFile getNotionalProfitLoss(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, bool tlIncludebf, bool tlOptionsatprevclose, bool IsSMS) {

            return base.Channel.getNotionalProfitLoss(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tlIncludebf, tlOptionsatprevclose, IsSMS);
        }

        /// <summary>
        /// Takes a client-code string alongside the NotionalPrfLossFilterCriteria object, which is
        /// the same criteria type used by getTransactionDosFile and both report-name calls.
        /// </summary>
        public clsZipFile getNotionalProfitLossDosFile(string Clientcodes, NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria) {
            return base.Channel.getNotionalProfitLossDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
        }

        /// <summary>
        /// Returns nothing to the caller. Success is signalled only by the call returning, and any
        /// fault or communication error from the channel propagates as an exception.
        /// </summary>
        public void SendEmail(EmailParameter _EmailParam) {
            base.Channel.SendEmail(_EmailParam);
        }

        /// <summary>
        /// Uses the same criteria type as getNotionalProfitLossDosFile and returns the service's
        /// string as is.
        /// </summary>
        public string GetNotionalReportName(NotionalPrfLossFilterCriteria objNotionalProfitLoss) { 
            return Channel.GetNotionalReportName(objNotionalProfitLoss);
        }
        #endregion

        #region Stock Limits
        /// <summary>
        /// The out tcXmlFileName comes first, ahead of the input date, and is assigned from the
        /// reply only when the call completes without an exception.
        /// </summary>
        public clsZipFile getStockLimitDetails(out string tcXmlFileName, DateTime tdTransactionDate) {
            return base.Channel.getStockLimitDetails(out tcXmlFileName, tdTransactionDate);
        }
        /// <summary>
        /// Parameterless, returning the depository list reply untouched.
        /// </summary>
        public clsZipFile getDepositoryList() {
            return base.Channel.getDepositoryList();
        }
        #endregion

        #region Execution Methods

        /// <summary>
        /// ClientCategory is a single string passed through unchecked. GetBeneficiaryToClient also
        /// takes a ClientCategory string.
        /// </summary>
        public clsZipFile GetNormalClients(string ClientCategory) {
            return base.Channel.GetNormalClients(ClientCategory);
        }

        /// <summary>
        /// Has two out parameters, tblInstruction at position 1 and tcNseXmlfile at position 26 of
        /// 27, and both are filled from the reply. Adding a parameter between them means updating
        /// this wrapper and the contract in step so the positions still line up.
        /// </summary>
        public clsZipFile GetBeneficiaryToClient(out string tblInstruction, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, DateTime tdPledgedate, int tnCusaaccount, out string tcNseXmlfile, int tnUccInstruction) {
            return base.Channel.GetBeneficiaryToClient(out tblInstruction, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory,tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, out tcNseXmlfile, tnUccInstruction);
        }
        /// <summary>
        /// Here tcNseXmlfile is an input, whereas GetBeneficiaryToClient returns a string of that
        /// name through out. WarningMsg is the only out value and comes back from the service with
        /// the clsZipFile result.
        /// </summary>
        public clsZipFile GetBenToPoolExport(out string WarningMsg, string ListFileName, string BentopoolFile, string serial, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin) {
            return base.Channel.GetBenToPoolExport( out WarningMsg, ListFileName, BentopoolFile,  serial,  tcCertificatesubject,  tcDpcode,  tnDirectexport,  tndatasessionid,  tdExecutiondate,  tcOperation,  tcTransfercriteria,  tnEdpmversion,  tnSpeedeexport,  tnPrefixformat,  tcTransferreasoncode,  tctransfer,  tnPhysicaltransfer,  tnOfferforbuy,  tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
        }
       
        /// <summary>
        /// Returns a string rather than a clsZipFile. Its five arguments include three strings
        /// (CBooktypeCode, slipBook, ExchCode) whose order has to match the contract exactly.
        /// </summary>
        public string UpdateSlipBookNumberUsed(int Used, string CBooktypeCode, int BookNumber, string slipBook,string ExchCode) {
            return base.Channel.UpdateSlipBookNumberUsed(Used, CBooktypeCode, BookNumber,slipBook, ExchCode);
        }

        #endregion

        #region Transaction Data
        /// <summary>
        /// Extends getNotionalProfitLoss's first nine parameters with an int exchange code and four
        /// client-range strings in place of its bool flags.
        /// </summary>
        public clsZipFile getTransactions(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter,int tnStockExchangeCode, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname) {
            return base.Channel.getTransactions(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tnStockExchangeCode,tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
        }

        /// <summary>
        /// Takes a client code plus the same NotionalPrfLossFilterCriteria type that the notional
        /// profit-and-loss file call uses.
        /// </summary>
        public clsZipFile getTransactionDosFile(string ClientCode, NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria) {
            return base.Channel.getTransactionDosFile(ClientCode, objNotionalPrfLossFilterCriteria);
        }

        /// <summary>
        /// Same criteria type as GetNotionalReportName, returning the string reply unchanged.
        /// </summary>
        public string GetTxnReportName(NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return Channel.GetTxnReportName(objNotionalProfitLoss);
        }

        #endregion 

        #region AutoBooktypeTransfer

        /// <summary>
        /// Two out strings lead the list and are assigned from the reply only after a normal
        /// return. SaveAutobooktypetransfer later takes two file-name strings as inputs.
        /// </summary>
        public clsZipFile getAutobooktypetransfer(out string tcFileName1, out string tcFileName2, int tnAngleSelection, string tcMainDematsettlementfilter, string tcCashsettlementfilter, string tcNodelsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcExCashSettlementfilter, DateTime tdTransactionDate) {
            return base.Channel.getAutobooktypetransfer(out tcFileName1, out  tcFileName2,  tnAngleSelection, tcMainDematsettlementfilter, tcCashsettlementfilter, tcNodelsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcExCashSettlementfilter, tdTransactionDate);
        }

        /// <summary>
        /// Three DateTime arguments follow each other, tdExecutionDate, tdDoExecutionDate and
        /// tdTransactionDate. Reordering them would compile while changing which date the service
        /// treats as which.
        /// </summary>
        public string SaveAutobooktypetransfer(string tcDelFilename, string tcToBeDelFilename, DateTime tdExecutionDate, DateTime tdDoExecutionDate, DateTime tdTransactionDate) {
            return base.Channel.SaveAutobooktypetransfer(tcDelFilename, tcToBeDelFilename, tdExecutionDate, tdDoExecutionDate, tdTransactionDate);
        }

        #endregion 

        #region Exchange Obligation

        /// <summary>
        /// The four List&lt;string&gt; arguments are forwarded as the caller's lists with no
        /// copying or null checks here. WapOperation comes last, after the int flag, not alongside
        /// the other lists.
        /// </summary>
        public clsZipFile getExchObligationData(List<string> loExchange, List<string> loSegmentPermitted, List<string> loExchangeOperation, DateTime tdStartDate, DateTime tdEndDate, int tnIncludeCustodian, List<string> WapOperation) { 
            return base.Channel.getExchObligationData(loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate,tdEndDate,tnIncludeCustodian,WapOperation);
            
        }
        /// <summary>
        /// Parameterless, with the reply returned as received.
        /// </summary>
        public clsZipFile getExchObligationDetails() {
            return base.Channel.getExchObligationDetails();
        }
        #endregion

        #region Branch Master

        /// <summary>
        /// The out List&lt;string&gt; RoleButton is second here but first in getExchBookDetails.
        /// The list is created from the reply, not filled into an existing caller list.
        /// </summary>
        public clsZipFile getBranchDetails(int tnOptionType, out List<string> RoleButton) {
            return base.Channel.getBranchDetails(tnOptionType,out  RoleButton);
        }

        #endregion

        #region BrokerageTally

        /// <summary>
        /// Forwards eight arguments, four of them consecutive filter strings (tcBillfilter,
        /// tcLedgerfilter, tcBranchfilter, then tcCashfilter after the int), in the contract's
        /// order.
        /// </summary>
        public Model.clsZipFile getBrokTally(System.DateTime tdTransactiondate, string tcBillfilter, string tcLedgerfilter, string tcBranchfilter, int tnAngleselection, string tcCashfilter, string tcFofilter, int tnIncludecustodian) {
            return base.Channel.getBrokTally(tdTransactiondate, tcBillfilter, tcLedgerfilter, tcBranchfilter, tnAngleselection, tcCashfilter, tcFofilter, tnIncludecustodian);
        }

        /// <summary>
        /// Takes the BrokTallyCriteria object, which is the same type GetBrokTallyReportName takes,
        /// so one criteria instance can serve both calls.
        /// </summary>
        public Model.clsZipFile getBrokTallyDosFile(Model.BrokTallyCriteria objBrokTallyCriteria) {
            return base.Channel.getBrokTallyDosFile(objBrokTallyCriteria);
        }

        /// <summary>
        /// Returns the service's report name string unchanged, including null if the service sends
        /// none.
        /// </summary>
        public string GetBrokTallyReportName(Model.BrokTallyCriteria objBrokTallyCriteria) {
            return Channel.GetBrokTallyReportName(objBrokTallyCriteria);
        }
        #endregion

        #region Ultimate/Final Status
        /// <summary>
        /// Parameterless, reading Channel without the base qualifier like several of its
        /// neighbours.
        /// </summary>
        public clsZipFile getGeneralUltimateStatusDetails() { 
            return Channel.getGeneralUltimateStatusDetails();
        }

        #region Net Final Delivery
        /// <summary>
        /// Ends with an int mismatch flag followed by the bool IsDashBoad. _ProductFilter sits
        /// between tnLoginfirm and tnOnlymismatch, so it is easy to misplace among the neighbouring
        /// filters.
        /// </summary>
        public clsZipFile getNetFinalDelivery(int tnAngleselection, string tcFirmFilter, DateTime tdStartdate, int tnProductgroup, string tcClientfilter, string tcScripfilter, int tnLoginfirm, string _ProductFilter, int tnOnlymismatch, bool IsDashBoad) {
            return Channel.getNetFinalDelivery(tnAngleselection, tcFirmFilter, tdStartdate, tnProductgroup, tcClientfilter, tcScripfilter, tnLoginfirm, _ProductFilter, tnOnlymismatch, IsDashBoad);
        }
       
        /// <summary>
        /// Four arguments forwarded in order, with tdPoadate the only date.
        /// </summary>
        public clsZipFile getNetFinalClientList(int _Angleselection, string _Ordercriteria, string _MainString, DateTime tdPoadate) {
            return Channel.getNetFinalClientList(_Angleselection, _Ordercriteria, _MainString, tdPoadate);
        }

        #endregion

        /// <summary>
        /// Belongs to the outer Ultimate/Final Status region, since the nested Net Final Delivery
        /// region closes just before it. It pairs a client code with an
        /// UltimateStatusDeliveryCriteria object.
        /// </summary>
        public clsZipFile getUltimateDosFile(string ClientCode, UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria) {
            return Channel.getUltimateDosFile(ClientCode, objUltimateStatusDeliveryCriteria);
        }
        #endregion        

        #region AMS Span Allocation

        /// <summary>
        /// Transactiondate and Previousdate are both DateTime and sit at positions 1 and 6.
        /// tlBrowseData closes the list and is also passed to getSpanMarginDosFile.
        /// </summary>
        public clsZipFile getClientSpanMargin(DateTime Transactiondate, int Angleselection, string Clientfilter, string Scripfilter, string Mainstring, DateTime Previousdate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, bool tlBrowseData) {
            return base.Channel.getClientSpanMargin(Transactiondate, Angleselection, Clientfilter, Scripfilter, Mainstring, Previousdate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tlBrowseData);
        }

        /// <summary>
        /// Six arguments, ending with the bool _CheckLedgerBalance, forwarded with no local
        /// validation.
        /// </summary>
        public clsZipFile getClientSpanClientList(int _Angleselection, string _MainString, string _ClientCode, string _ScripCode, string tcExchange, bool _CheckLedgerBalance) {
            return base.Channel.getClientSpanClientList(_Angleselection, _MainString, _ClientCode, _ScripCode, tcExchange, _CheckLedgerBalance);
        }

        /// <summary>
        /// Combines a client code, the ClientSpanMarginCriteria object and the same tlBrowseData
        /// flag that getClientSpanMargin takes.
        /// </summary>
        public clsZipFile getSpanMarginDosFile(string ClientCode, ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData) {
            return base.Channel.getSpanMarginDosFile(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
        }
        #endregion

        #region Settlement
        /// <summary>
        /// Forwards an exchange string and a transaction date.
        /// </summary>
        public clsZipFile getSettleDtls(string tcExchange, DateTime tdTransactiondate) {
            return base.Channel.getSettleDtls( tcExchange, tdTransactiondate);
        }
        #endregion

        #region Date Criteria
        /// <summary>
        /// Sends only the transaction date, so the date criteria returned depend on that value and
        /// the service's data.
        /// </summary>
        public clsZipFile getDateCriteria(DateTime tdTransactiondate) {
            return base.Channel.getDateCriteria(tdTransactiondate);
        }
        #endregion

        #region ExchangeBooktype master
        /// <summary>
        /// The out RoleButton list comes before the two input dates, unlike getBranchDetails where
        /// it comes last.
        /// </summary>
        public clsZipFile getExchBookDetails(out List<string> RoleButton, DateTime tdStartDate,DateTime tdEndDate) {
            return base.Channel.getExchBookDetails(out RoleButton,tdStartDate,tdEndDate);
        }

        #endregion

        #region Sub Brokerage master
        /// <summary>
        /// mResult is a ref parameter, so WCF sends the caller's current value in the request and
        /// writes the reply's value back into the same variable. It must be assigned before the
        /// call, and whatever it held is replaced on return.
        /// </summary>
        public clsZipFile getSubBrokerage(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, ref string mResult) {
            return base.Channel.getSubBrokerage(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, ref mResult);
        }
        
        #endregion       

        #region SubBrokerage Positng

        /// <summary>
        /// Shares tnEntirebranch, tcBranchcode, tnRegisteredsubroker and Position with
        /// getSubBrokerage in the same order. tnTdspercentage is a double, and tcTdsperaccount is
        /// the string directly after it.
        /// </summary>
        public clsZipFile UpdateSubBrokPosting(string tcSubBrokFile, string tcBrokPostingFile, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, int tnUseselectedSeries, double tnTdspercentage, string tcTdsperaccount, DateTime tdStartdate, DateTime tdEnddate) {
            return base.Channel.UpdateSubBrokPosting(tcSubBrokFile, tcBrokPostingFile, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, tnUseselectedSeries, tnTdspercentage, tcTdsperaccount, tdStartdate, tdEnddate);
        }
        #endregion

        #region  Client Property

        /// <summary>
        /// Forwards the single substring filter with no trimming or null check.
        /// </summary>
        public clsZipFile getClientValidate(string tcSubstring) {
            return base.Channel.getClientValidate(tcSubstring);
        }

        #endregion

        #region Client Property

        /// <summary>
        /// Passes tnAngleselection third and tnMarkettype fourth, both ints, so their order is not
        /// checked by the compiler.
        /// </summary>
        public clsZipFile getClientListDetails(string tcMainString, string tcOrderCriteria, int tnAngleselection,int tnMarkettype) {
            return base.Channel.getClientListDetails(tcMainString, tcOrderCriteria, tnAngleselection,tnMarkettype);
        }

        #endregion

        #region Running Balance

        /// <summary>
        /// Takes a RunningBalanceCriteria object plus a separate client filter string.
        /// getRunningBalanceDosFile takes the same pair.
        /// </summary>
        public clsZipFile getInterestCalculation(RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter) { 
            return Channel.getInterestCalculation(objRunningBalanceCriteria, tcClientFilter);
        }

        /// <summary>
        /// Same two arguments as getInterestCalculation, forwarded for the file variant of the
        /// running-balance report.
        /// </summary>
        public clsZipFile getRunningBalanceDosFile(RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter) { 
            return Channel.getRunningBalanceDosFile(objRunningBalanceCriteria,tcClientFilter);
        }        
        #endregion 

        #region BeneficiaryHolding
        /// <summary>
        /// tcopt is the last argument and is absent from getBenholdingdosfile, whose parameters
        /// otherwise follow this list.
        /// </summary>
        public Model.clsZipFile getBenholdingsum(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, string tcopt) {
            return base.Channel.getBenholdingsum(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate, tcopt);
        }

        /// <summary>
        /// Repeats getBenholdingsum's first four parameters and then inserts tcFileName, tnCopies,
        /// p_OutputType and tcBendpcode before the branch, region and zone filters. The same
        /// insertion pattern appears in getBeneficiaryDetDosprint.
        /// </summary>
        public Model.clsZipFile getBenholdingdosfile(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) {
            return base.Channel.getBenholdingdosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }
        #endregion

        #region Common Master
        /// <summary>
        /// Sends one selection string and returns the reply unchanged.
        /// </summary>
        public Model.clsZipFile getMasterDet(string tcSelection) {
            return base.Channel.getMasterDet(tcSelection);
        }
        #endregion

        #region Common Master V2


        /// <summary>
        /// Adds vOptionName after the same selection string that getMasterDet takes.
        /// </summary>
        public Model.clsZipFile getCommonMasterDetails(string tcSelection, string vOptionName) {
            return base.Channel.getCommonMasterDetails( tcSelection,vOptionName);
        }
        #endregion

        #region StockAgeingDetails
        /// <summary>
        /// IsClientOrCompany is the only bool and sits between tcOrdercriteria and tcOptionName.
        /// </summary>
        public clsZipFile GetStockAgeingRangeUDS(int tnAngleselection, string tcMainstring, string tcSubstring, string tcOrdercriteria, bool IsClientOrCompany, string tcOptionName) {
            return base.Channel.GetStockAgeingRangeUDS(tnAngleselection, tcMainstring, tcSubstring, tcOrdercriteria, IsClientOrCompany, tcOptionName);
        }
        #endregion

        #region MasterPopUp
        /// <summary>
        /// Parameterless lookup returning the clsZipFile reply unchanged.
        /// </summary>
        public Model.clsZipFile getExch() {
            return base.Channel.getExch();
        }

        /// <summary>
        /// Forwards the tcOption string unchanged.
        /// </summary>
        public Model.clsZipFile GetBenid(string tcOption) {
            return base.Channel.GetBenid(tcOption);
        }

        /// <summary>
        /// Passes an option string, a branch filter and a date, in that order.
        /// </summary>
        public Model.clsZipFile getScrip(string tcoption, string tcBranchfilter, DateTime tdPoadate) {
            return base.Channel.getScrip(tcoption, tcBranchfilter, tdPoadate);
        }
        #endregion
        
        #region BenificiaryDetail

        /// <summary>
        /// Forwards eighteen arguments. tdStartdate and tdEnddate are adjacent DateTime values, and
        /// tdMarketdate sits separately near the end.
        /// </summary>
        public Model.clsZipFile getBeneficiarydetails(int tnEntireexchange, string tcExchange, DateTime tdStartdate, DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, DateTime tdMarketdate, int tnIncludenotionalentries) {
            return base.Channel.getBeneficiarydetails(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate,tnIncludenotionalentries);
        }

        /// <summary>
        /// Matches getBeneficiarydetails except that tcFileName, tnCopies, p_OutputType and
        /// tcBendpcode are inserted after tcBeneficiaryfilter. A criterion added to the detail
        /// query therefore lands four positions later here.
        /// </summary>
        public Model.clsZipFile getBeneficiaryDetDosprint(int tnEntireexchange, string tcExchange, DateTime tdStartdate, DateTime tdEnddate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, DateTime tdMarketdate, int tnIncludenotionalentries) { 
            return Channel.getBeneficiaryDetDosprint( tnEntireexchange,  tcExchange,  tdStartdate,  tdEnddate,  tcBeneficiaryfilter,  tcFileName,  tnCopies,  p_OutputType,  tcBendpcode,  tnInclDirectpayout,  tcUploadTrantype,  tcScripfilter,  tcClientfilter,  tnEntirebranch,  tcBranchfilter,  tnEntireregion,  tcRegionfilter,  tnEntirezone,  tcZonefilter,  tcOptionType,  tdMarketdate,tnIncludenotionalentries);
        }
        #endregion

        #region DelSharesDemat Details
        /// <summary>
        /// Sends the single DelSharesDematCriteria object, so added criteria fields travel inside
        /// it without changing this signature.
        /// </summary>
        public clsZipFile getDelSharesDemat(DelSharesDematCriteria objDelSharesDematCriteria) {
            return Channel.getDelSharesDemat(objDelSharesDematCriteria);
        }

        #endregion
    }
}
