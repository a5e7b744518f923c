#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Every *Async method here follows one pattern. It copies each argument into a fresh
        /// per-call state object, points that object back at this client through parent, and queues
        /// its proc delegate with Task.Factory.StartNew. The method returns as soon as the work is
        /// queued. The caller gets no Task to wait on, so neither completion nor failure is visible
        /// from here; both can only surface through whatever proc itself reports.
        /// </summary>
        public void OTPNonConfSqOffsaveAsync(string tcSebimtfxmlfile, string tcProducttype, System.DateTime tdTransactiondate, int tnProductcode, string tcSqExchangecode, string tcSqBooktype, string tcSqBooktypecode, int tnSqSettlement, string tcSqExchangeOperation, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_OTPNonConfSqOffsave();
            inner.tcSebimtfxmlfile = tcSebimtfxmlfile;
            inner.tcProducttype = tcProducttype;
            inner.tdTransactiondate = tdTransactiondate;
            inner.tnProductcode = tnProductcode;
            inner.tcSqExchangecode = tcSqExchangecode;
            inner.tcSqBooktype = tcSqBooktype;
            inner.tcSqBooktypecode = tcSqBooktypecode;
            inner.tnSqSettlement = tnSqSettlement;
            inner.tcSqExchangeOperation = tcSqExchangeOperation;
            // userState defaults to null and is passed through untouched. It is the only value a
            // caller can use to tell apart two in-flight calls to the same operation, because the
            // method returns nothing that identifies the call.
            inner.userState = userState;
            // parent is set after every argument field. This keeps the state object complete
            // before it is handed to the task. A new state object is created on every call, so two
            // overlapping calls never share argument fields.
            inner.parent = this;
            // StartNew must stay the last statement. Once it runs, proc may execute at once on
            // another thread, so any field assigned after it could still hold its default when
            // proc reads it. The returned Task is discarded, so an exception thrown inside proc is
            // never observed by this method. Without an explicit scheduler, StartNew uses
            // TaskScheduler.Current, so the work lands wherever the calling code's scheduler sends
            // it.
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// FrmDate and ToDate are passed through without any ordering check. A range with FrmDate
        /// later than ToDate reaches the service unchanged.
        /// </summary>
        public void BulkEditSaveAsync(string tcXmlFile, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_BulkEditSave();
            inner.tcXmlFile = tcXmlFile;
            inner.FrmDate = FrmDate;
            inner.ToDate = ToDate;
            inner.nUniqAspID = nUniqAspID;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// FileName is only a path string captured here. Whether the file exists is not checked
        /// before the background call starts.
        /// </summary>
        public void ImportUpdateAsync(string FileName, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_ImportUpdate();
            inner.FileName = FileName;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void ColCashEquilanGridDetailsAsync(string lcClienCode, string lcExchCode, string lcGroupCode, int lnProductCode, string OptionName, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_ColCashEquilanGridDetails();
            inner.lcClienCode = lcClienCode;
            inner.lcExchCode = lcExchCode;
            inner.lcGroupCode = lcGroupCode;
            inner.lnProductCode = lnProductCode;
            inner.OptionName = OptionName;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void UpdCashEquApprlAsync(string CashEqulFile, string OptionName, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_UpdCashEquAppr();
            inner.CashEqulFile = CashEqulFile;
            inner.OptionName = OptionName;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getClientdefaulterAsync(System.DateTime dtTrDate, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getClientdefaulter();
            inner.dtTrDate = dtTrDate;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getExchangeOfDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getExchangeOfDate();
            inner.tdTransactiondate = tdTransactiondate;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getDPDetAndFirmNumAsync(object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getDPDetAndFirmNum();
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// tnMarketcap is a double and is copied by value when the state object is filled. Later
        /// changes to the caller's variable have no effect on this call.
        /// </summary>
        public void poatonbfcinstructionAsync(System.DateTime tdPoadate, string tcTransfercritieria, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnBenapprovedscrips, string tcBendpid, string tcBendpcode, string tcSecuritiesFirmnumber, double tnMarketcap, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poatonbfcinstruction();
            inner.tdPoadate = tdPoadate;
            inner.tcTransfercritieria = tcTransfercritieria;
            inner.tdExecutiondate = tdExecutiondate;
            inner.tcExchangecode = tcExchangecode;
            inner.tcBooktypecode = tcBooktypecode;
            inner.tnSettlement = tnSettlement;
            inner.tnBenapprovedscrips = tnBenapprovedscrips;
            inner.tcBendpid = tcBendpid;
            inner.tcBendpcode = tcBendpcode;
            inner.tcSecuritiesFirmnumber = tcSecuritiesFirmnumber;
            inner.tnMarketcap = tnMarketcap;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// tnToBeHold is a double, and tnVallan is an int copied by value. Like every argument
        /// here, they are captured at call time, before the background task starts.
        /// </summary>
        public void poatonbfcUpdationAsync(string tcFilePOAtoNBFC, string tcIsNegligible, System.DateTime tdPoadate, string tcExchCode, string tcBookType, int tnVallan, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, string tcTransferType, string tcReasonForTransfer, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poatonbfcUpdation();
            inner.tcFilePOAtoNBFC = tcFilePOAtoNBFC;
            inner.tcIsNegligible = tcIsNegligible;
            inner.tdPoadate = tdPoadate;
            inner.tcExchCode = tcExchCode;
            inner.tcBookType = tcBookType;
            inner.tnVallan = tnVallan;
            inner.tdTranDate = tdTranDate;
            inner.tcBendpid = tcBendpid;
            inner.tcBendpcode = tcBendpcode;
            inner.tnToBeHold = tnToBeHold;
            inner.tcSecuritiesFirm = tcSecuritiesFirm;
            inner.tcTransferType = tcTransferType;
            inner.tcReasonForTransfer = tcReasonForTransfer;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void poaofftobeninstructionAsync(System.DateTime tdPoadate, string tcDpid, string tcDepository, string tcBackend, System.DateTime tdExecutiondate, string tcBendpid, string tcBendpcode, string tcSecuritiesfirmno, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poaofftobeninstruction();
            inner.tdPoadate = tdPoadate;
            inner.tcDpid = tcDpid;
            inner.tcDepository = tcDepository;
            inner.tcBackend = tcBackend;
            inner.tdExecutiondate = tdExecutiondate;
            inner.tcBendpid = tcBendpid;
            inner.tcBendpcode = tcBendpcode;
            inner.tcSecuritiesfirmno = tcSecuritiesfirmno;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void poaofftonbfcUpdationAsync(string tcFilePOAOffToNBFC, string tcExchCode, string tcBookType, int tnVallan, string tcTransferType, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poaofftonbfcUpdation();
            inner.tcFilePOAOffToNBFC = tcFilePOAOffToNBFC;
            inner.tcExchCode = tcExchCode;
            inner.tcBookType = tcBookType;
            inner.tnVallan = tnVallan;
            inner.tcTransferType = tcTransferType;
            inner.tdTranDate = tdTranDate;
            inner.tcBendpid = tcBendpid;
            inner.tcBendpcode = tcBendpcode;
            inner.tnToBeHold = tnToBeHold;
            inner.tcSecuritiesFirm = tcSecuritiesFirm;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getQuasalixDetailsAsync(int tnAngleSelection, string Filename, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getQuasalixDetails();
            inner.tnAngleSelection = tnAngleSelection;
            inner.Filename = Filename;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getSetupParameterAsync(string Option, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getSetupParameter();
            inner.Option = Option;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// previuosDate is a DateTime value type, so the state object gets its own copy at call
        /// time.
        /// </summary>
        public void RefreshOfflineDataAsync(System.DateTime previuosDate, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_RefreshOfflineData();
            inner.previuosDate = previuosDate;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void SaveOfflineEntryAsync(Model.ModOfflineOrderEntry formParam, System.Collections.Generic.List<Model.ModOfflineOrderEntryGrid> gridParam, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_SaveOfflineEntry();
            // formParam and gridParam are stored by reference. The background call sees the
            // caller's objects as they are when proc reads them, which may be after further edits
            // on the calling thread.
            inner.formParam = formParam;
            inner.gridParam = gridParam;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getExchnageAndClosingMarketAsync(string exchange, string booktype, int settlement, string tcScripCode, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getExchnageAndClosingMarket();
            inner.exchange = exchange;
            inner.booktype = booktype;
            inner.settlement = settlement;
            inner.tcScripCode = tcScripCode;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void getBenHoldingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, System.DateTime tdMarketdate, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_getBenHolding();
            inner.tnEntireexchange = tnEntireexchange;
            inner.tcExchange = tcExchange;
            inner.tdTransactiondate = tdTransactiondate;
            inner.tcBeneficiaryfilter = tcBeneficiaryfilter;
            inner.tdMarketdate = tdMarketdate;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void poatobendetailsAsync(object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poatobendetails();
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// This method takes twenty-five positional arguments, several of them int flags placed
        /// next to each other. Swapping two such flags compiles without warning. Each argument is
        /// copied field by field, so the order of these assignments has no effect, as long as all
        /// of them come before StartNew.
        /// </summary>
        public void poatobeninstructionAsync(int tnDatasessionid, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnBenapprovedscrips, int tnIlliquidscrips, string tcBendpid, string tcBendpcode, System.DateTime tdMarketdate, System.DateTime tdIlldate, string tcExchangecode, string tcBooktypecode, int tnSebimtfapprovedscrips, int tnOnlySebimtfclients, int tnOnlyApprovedScrips, int tnAngleselection, string ImportfileName, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, int tnPeakshortage, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poatobeninstruction();
            inner.tnDatasessionid = tnDatasessionid;
            inner.tdPoadate = tdPoadate;
            inner.tcDpid = tcDpid;
            inner.tnProductpickup = tnProductpickup;
            inner.tcDepository = tcDepository;
            inner.tcTransfercritieria = tcTransfercritieria;
            inner.tcBackend = tcBackend;
            inner.tdExecutiondate = tdExecutiondate;
            inner.tnBenapprovedscrips = tnBenapprovedscrips;
            inner.tnIlliquidscrips = tnIlliquidscrips;
            inner.tcBendpid = tcBendpid;
            inner.tcBendpcode = tcBendpcode;
            inner.tdMarketdate = tdMarketdate;
            inner.tdIlldate = tdIlldate;
            inner.tcExchangecode = tcExchangecode;
            inner.tcBooktypecode = tcBooktypecode;
            inner.tnSebimtfapprovedscrips = tnSebimtfapprovedscrips;
            inner.tnOnlySebimtfclients = tnOnlySebimtfclients;
            inner.tnOnlyApprovedScrips = tnOnlyApprovedScrips;
            inner.tnAngleselection = tnAngleselection;
            inner.ImportfileName = ImportfileName;
            inner.tcCashsettlementfilter = tcCashsettlementfilter;
            inner.tcPhysicalsettlementfilter = tcPhysicalsettlementfilter;
            inner.tcDematsettlementfilter = tcDematsettlementfilter;
            inner.tnPeakshortage = tnPeakshortage;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        public void poatobenmarginshortfallAsync(string tcPoaxmlfile, System.DateTime tdPoadate, int tnSpanshortfall, int tnpeakshortage, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poatobenmarginshortfall();
            inner.tcPoaxmlfile = tcPoaxmlfile;
            inner.tdPoadate = tdPoadate;
            inner.tnSpanshortfall = tnSpanshortfall;
            inner.tnpeakshortage = tnpeakshortage;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// tnChequeno is a long while most other numeric flags are int. Each argument is assigned
        /// to the field of the same name, so a changed parameter type must be matched by the state
        /// class field.
        /// </summary>
        public void PoatobenexportAsync(string tcCertificateSubject, string tcDpid, string tcDepository, string tcPoadepository, string tcPoaXmlfile, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnSpicePoa, long tnChequeno, string tcPoadpid, int tnDirectexport, int tnNsdledpm, string tcDpcode, int tnSettlementPocket, string tcLastExportedFile, string tcReasoncode, string tcReasondesc, int tnPhysicaltransfer, int tnPrefixformat, string tcPrefix, string tcPoadpcode, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_Poatobenexport();
            inner.tcCertificateSubject = tcCertificateSubject;
            inner.tcDpid = tcDpid;
            inner.tcDepository = tcDepository;
            inner.tcPoadepository = tcPoadepository;
            inner.tcPoaXmlfile = tcPoaXmlfile;
            inner.tdExecutiondate = tdExecutiondate;
            inner.tcExchangecode = tcExchangecode;
            inner.tcBooktype = tcBooktype;
            inner.tcBooktypecode = tcBooktypecode;
            inner.tnSettlement = tnSettlement;
            inner.tcExchangeOperation = tcExchangeOperation;
            inner.tnSpicePoa = tnSpicePoa;
            inner.tnChequeno = tnChequeno;
            inner.tcPoadpid = tcPoadpid;
            inner.tnDirectexport = tnDirectexport;
            inner.tnNsdledpm = tnNsdledpm;
            inner.tcDpcode = tcDpcode;
            inner.tnSettlementPocket = tnSettlementPocket;
            inner.tcLastExportedFile = tcLastExportedFile;
            inner.tcReasoncode = tcReasoncode;
            inner.tcReasondesc = tcReasondesc;
            inner.tnPhysicaltransfer = tnPhysicaltransfer;
            inner.tnPrefixformat = tnPrefixformat;
            inner.tcPrefix = tcPrefix;
            inner.tcPoadpcode = tcPoadpcode;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
        /// <summary>
        /// Only the XML file name is captured. The file's contents are read, if at all, by the
        /// background work after this method has returned.
        /// </summary>
        public void poatobenSmsAsync(string tcPoabenXmlfile, object userState = null) {
            var inner = new DayToDayServiceClient.AsyncOperationState_poatobenSms();
            inner.tcPoabenXmlfile = tcPoabenXmlfile;
            inner.userState = userState;
            inner.parent = this;
            System.Threading.Tasks.Task.Factory.StartNew(inner.proc);
        }
    }
}

#pragma warning restore 1591
