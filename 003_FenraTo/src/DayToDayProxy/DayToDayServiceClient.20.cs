namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        public void getCashBankEditAsync(string vVoucherNO, string Mode, string tcFinyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetCashBankEdit(vVoucherNO, Mode, tcFinyear, userState));
        }
        
        /// <summary>
        /// Only vClientCode and userState are passed on to InvokePersonalbalance.
        /// </summary>
        public void PersonalbalanceAsync(string vClientCode, int vPos, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokePersonalbalance(vClientCode, userState));
        }
        
        /// <summary>
        /// vCashBankParam is captured by reference. Keep it unchanged until the call has been
        /// handled, or the background task may see a half-edited object.
        /// </summary>
        public void CashBankProcedureAsync(Model.CashBankParam vCashBankParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeCashBankProcedure(vCashBankParam, userState));
        }
        
        /// <summary>
        /// vJournalParam is captured by reference, like the cash/bank parameter above. Later edits
        /// by the caller can race with the background task.
        /// </summary>
        public void JournalProcedureAsync(Model.JournalParam vJournalParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeJournalProcedure(vJournalParam, userState));
        }
        
        public void getJournalEditAsync(string vVoucherNO, string Mode, string InvoiceNo, string tcFinyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetJournalEdit(vVoucherNO, Mode, InvoiceNo, tcFinyear, userState));
        }
        
        /// <summary>
        /// The defaults Mode = "ADD", ApplyGST = 0 and ServiceSate = "" are compiled into each
        /// calling assembly. Changing them here has no effect on callers until those callers are
        /// rebuilt.
        /// </summary>
        public void fnVoucherClientValidateAsync(string p_str, string p_msg, bool VouIncFirst, string Mode= "ADD", int ApplyGST= 0, string ServiceSate= "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokefnVoucherClientValidate(p_str, p_msg, VouIncFirst, Mode, ApplyGST, ServiceSate, userState));
        }
        
        public void showcashAsync(string tcCashbankcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.Invokeshowcash(tcCashbankcode, userState));
        }
        
        public void CheckLedgerBalanceAsync(string cClientCode, bool IsCheckLedgerBalance, string cOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeCheckLedgerBalance(cClientCode, IsCheckLedgerBalance, cOptionType, userState));
        }
        
        public void GetNonPOABlockFundsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetNonPOABlockFunds(userState));
        }
        
        public void GetFooterDetailAsync(string lcLayoutCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetFooterDetail(lcLayoutCode, userState));
        }
        
        /// <summary>
        /// LiquidationSC is captured by reference, so the caller should not reuse or edit it while
        /// the save may still be pending.
        /// </summary>
        public void SaveFooterDetailAsync(Model.Liquidation LiquidationSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeSaveFooterDetail(LiquidationSC, userState));
        }
        
        /// <summary>
        /// This works the same way as SaveFooterDetailAsync. The same Liquidation instance must not
        /// be changed while the update is in flight.
        /// </summary>
        public void UpdateFooterDetailAsync(Model.Liquidation LiquidationSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeUpdateFooterDetail(LiquidationSC, userState));
        }
        
        public void GetLayoutNameAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetLayoutName(userState));
        }
        
        public void DeleteFooterDetailAsync(string lcLayoutCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeDeleteFooterDetail(lcLayoutCode, userState));
        }
        
        public void FillBeneficaryChargesAsync(string pOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeFillBeneficaryCharges(pOptionName, userState));
        }
        
        public void BookTypeCodeAsync(string ExchCode, string FirmNumber, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeBookTypeCode(ExchCode, FirmNumber, userState));
        }
        
        public void NoDeliveryInfoAsync(string ExchBookTypeSettle, int tnAngleSelection, string tcOptionName, System.DateTime vTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeNoDeliveryInfo(ExchBookTypeSettle, tnAngleSelection, tcOptionName, vTransactionDate, userState));
        }
        
        public void UpdateDelMarkingAsync(string NoDelivery, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeUpdateDelMarking(NoDelivery, tcOptionName, userState));
        }
        
        public void GetCllistTableAsync(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetCllistTable(tcCashstring, tcFostring, CalledFrom, lcFilter, userState));
        }
        
        /// <summary>
        /// All eleven filters are passed on in the same order. The Invoke method's parameter list
        /// must match this order exactly, because most of them are strings and a swap would still
        /// compile.
        /// </summary>
        public void GetTranasactionDataAsync(string Cashsettlementfilter, string Fosettlementfilter, System.DateTime tdStartdate, string Clientfilter, string Scripfilter, int tnInstitutionalmarker, string Transactiontype, string Excashsettlementfilter, string ExFosettlementfilter, string tchecklockstatus, string tcTradesource, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetTranasactionData(Cashsettlementfilter, Fosettlementfilter, tdStartdate, Clientfilter, Scripfilter, tnInstitutionalmarker, Transactiontype, Excashsettlementfilter, ExFosettlementfilter, tchecklockstatus, tcTradesource, userState));
        }
        
        public void SetDeleteTransactionAsync(string lcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeSetDeleteTransaction(lcFileName, userState));
        }
        
        /// <summary>
        /// The defaults lcFilter = "", tnRecalculatebrokerage = 0 and loRow = null are baked into
        /// callers at compile time. loRow may be null, and it is passed on as is.
        /// </summary>
        public void getBrTrnClientlisttableAsync(string tcCashstring, string tcFostring, string CalledFrom, string tcOption, System.DateTime tdTransactiondate, string lcFilter= "", int tnRecalculatebrokerage= 0, Model.ModAutoBrTransTransfer loRow= null, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetBrTrnClientlisttable(tcCashstring, tcFostring, CalledFrom, tcOption, tdTransactiondate, lcFilter, tnRecalculatebrokerage, loRow, userState));
        }
        
        public void CheckActiveInactiveClientsAsync(string Clientcode, string Calledfrom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeCheckActiveInactiveClients(Clientcode, Calledfrom, userState));
        }
        
        /// <summary>
        /// This takes fifteen arguments, mostly strings, forwarded positionally. Reordering either
        /// signature would compile and silently shift the filters.
        /// </summary>
        public void GetBrTransAsync(string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcTerminalfilter, int tnInstitutionalmarker, string tcProductfilter, string tcTransactiontype, string tcTerminalcodefilter, string tchecklockstatus, string tcTradenumber, string tcTradesource, string tcCpCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetBrTrans(tcCashsettlementfilter, tcFosettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcTerminalfilter, tnInstitutionalmarker, tcProductfilter, tcTransactiontype, tcTerminalcodefilter, tchecklockstatus, tcTradenumber, tcTradesource, tcCpCode, userState));
        }
        
        public void getclientnetrateAsync(string lcFileName, string ReplaceCode, int ReplaceProdcutCode, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.Invokegetclientnetrate(lcFileName, ReplaceCode, ReplaceProdcutCode, OptionName, userState));
        }
        
        public void ClientradesforbrtrfAsync(string lcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeClientradesforbrtrf(lcFileName, userState));
        }
        
        /// <summary>
        /// Two sets of exchange, book type and settlement values are forwarded: the tc/tn values
        /// and their Clear counterparts. They are passed in the same interleaved order, which the
        /// Invoke method must match.
        /// </summary>
        public void UpdateClDailytraneditAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcXmlfile, string tcTrantype, string tcClearexchcode, string tcClearbooktypecode, int tnClearsettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeUpdateClDailytranedit(tcExchcode, tcBooktypecode, tnSettlement, tcXmlfile, tcTrantype, tcClearexchcode, tcClearbooktypecode, tnClearsettlement, userState));
        }
        
        /// <summary>
        /// mList is the caller's own List instance. Adding to it or removing from it after this
        /// call can run at the same time as the background task enumerating it. List&lt;T&gt; is
        /// not thread-safe for that.
        /// </summary>
        public void UpdateOfsTrftranAsync(System.Collections.Generic.List<Model.getSettlementMaster> mList, string tcXmlfile, string tcClientcode, string tcScripcode, System.DateTime tdTrandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeUpdateOfsTrftran(mList, tcXmlfile, tcClientcode, tcScripcode, tdTrandate, userState));
        }
        
        /// <summary>
        /// The same rule applies here: do not change mList until the request has been handled.
        /// </summary>
        public void getOFSTrntrfdetAsync(System.Collections.Generic.List<Model.getSettlementMaster> mList, System.DateTime tdTransactiondate, string tcClientcode, string tcScripcode, string tcBuysell, string tcAllocationmethod, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetOFSTrntrfdet(mList, tdTransactiondate, tcClientcode, tcScripcode, tcBuysell, tcAllocationmethod, userState));
        }
        
        public void GetDematShareClientListAsync(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetDematShareClientList(tcCashstring, tcFostring, CalledFrom, lcFilter, OptionType, userState));
        }
        
        /// <summary>
        /// This forwards eleven positional arguments. The Option argument comes last, just before
        /// userState.
        /// </summary>
        public void GetDematTransactionforDeleteAsync(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetDematTransactionforDelete(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus, Option, userState));
        }
        
        public void DeleteDematShareDeltionFileAsync(string lcFileName, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeDeleteDematShareDeltionFile(lcFileName, tdTransactionDate, tcClientCode, tcScripCode, userState));
        }
        
        public void getPhysicalSharesForDeleteAsync(string tcPhysicalsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetPhysicalSharesForDelete(tcPhysicalsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, userState));
        }
        
        public void setPhysicaltradesfordeleteAsync(string tcXmlFilename, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokesetPhysicaltradesfordelete(tcXmlFilename, tdTransactionDate, tcClientCode, tcScripCode, userState));
        }
        
        /// <summary>
        /// The settlement list is shared with the background task. Changing it concurrently can
        /// throw while it is being enumerated.
        /// </summary>
        public void CheckSettleLockAsync(System.Collections.Generic.List<Model.getSettlementMaster> tcSettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeCheckSettleLock(tcSettlementfilter, userState));
        }
        
        /// <summary>
        /// param is captured by reference and read later on the background thread.
        /// </summary>
        public void getDematShareEditionDetAsync(Model.modDematshareInOutEdit param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDematShareEditionDet(param, userState));
        }
        
        public void getDematShareEditionDetZoomAsync(Model.DematshareInOutEditDet listDematEditition, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDematShareEditionDetZoom(listDematEditition, userState));
        }
        
        /// <summary>
        /// All four arguments are reference types and are shared with the background task. The
        /// caller should not reuse the edited list or the deleted-items list until the save has
        /// been handled.
        /// </summary>
        public void SaveDematShareEditionDetAsync(Model.DematshareInOutEditDet listDematEdititionparam, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listDematEditition, Model.modDematshareInOutEdit param, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listdeleteditems, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeSaveDematShareEditionDet(listDematEdititionparam, listDematEditition, param, listdeleteditems, userState));
        }
        
        /// <summary>
        /// The default lcFilter = "" is fixed at each call site when that call site is compiled.
        /// </summary>
        public void AutoDematCllistAsync(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter= "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeAutoDematCllist(tcCashstring, tcFostring, CalledFrom, lcFilter, userState));
        }
        
        /// <summary>
        /// This has the same filter set as GetDematTransactionforDeleteAsync, but without the
        /// trailing Option argument.
        /// </summary>
        public void GetAutoDematTransModificationAsync(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetAutoDematTransModification(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus, userState));
        }
        
        public void GetCalloutDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetCalloutDetails(userState));
        }
    }
}
