namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        /// <summary>
        /// The method returns as soon as the work is queued, not when the service call finishes.
        /// The Task from StartNew is not kept or returned, so callers cannot await it, cancel it or
        /// learn whether it succeeded. The userState argument is accepted for call-site
        /// compatibility but is never read.
        /// </summary>
        public void getDailyTransactionDosAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, System.DateTime DtStartDate, System.DateTime DtEndDate, object userState = null) {
            // StartNew schedules on TaskScheduler.Current. Called from plain UI code, that is the
            // thread-pool scheduler, so the blocking call runs off the UI thread. Called from
            // inside a task on another scheduler, it would run on that scheduler instead.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // An exception from the service call stays inside the discarded Task and never
                // reaches the caller. Whatever the call returns is also dropped here, so any
                // result has to be picked up by another route, such as a later download.
                this.getDailyTransactionDos(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
            });
        }
        
        /// <summary>
        /// This follows the same fire-and-forget pattern as getDailyTransactionDosAsync. The two
        /// dates are passed through unchanged, and nothing here checks that the start date comes
        /// before the end date.
        /// </summary>
        public void getDosMarginAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getDosMargin(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
            });
        }
        
        /// <summary>
        /// No result is delivered back to the caller. Repeated calls each start an independent
        /// task, with no ordering between them and no removal of duplicates.
        /// </summary>
        public void GetChequeDishonourDetAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.GetChequeDishonourDet(ldStartDate, ldEndDate, tcClientcode);
            });
        }
        
        /// <summary>
        /// paramuserState is an ordinary string that is forwarded to the service. It is separate
        /// from the trailing userState object, which is ignored.
        /// </summary>
        public void getChequeDishonourDosFileAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string RunDateTime, int tnNoofCopies, string Telnofen, string tcOutputFileName, string FileName, string paramuserState, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getChequeDishonourDosFile(ldStartDate, ldEndDate, RunDateTime, tnNoofCopies, Telnofen, tcOutputFileName, FileName, paramuserState, OptionName);
            });
        }
        
        /// <summary>
        /// The client code string goes to the service as it is. An empty or null value is not
        /// handled here.
        /// </summary>
        public void GetVarMarginDetailsAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.GetVarMarginDetails(ldStartDate, ldEndDate, tcClientcode);
            });
        }
        
        /// <summary>
        /// There is a long positional list of int flags and dates. Arguments of the same type can
        /// be swapped without a compile error, so keep the order identical to getClientPledgeReport
        /// when editing either one.
        /// </summary>
        public void getClientPledgeReportAsync(System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcOutput, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The lambda captures the parameters, so later changes to the caller's local
                // variables do not affect this call. DateTime and int are copied by value.
                this.getClientPledgeReport(tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcOutput, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
            });
        }
        
        /// <summary>
        /// This keeps the same argument order as getClientPledgeReportAsync, with tnNoofCopies and
        /// tcOutputFile added partway through. Those two additions change the positions of every
        /// argument after them.
        /// </summary>
        public void getClientPledgeDosFileAsync(System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, int tnNoofCopies, string tcOutput, string tcOutputFile, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getClientPledgeDosFile(tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tnNoofCopies, tcOutput, tcOutputFile, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
            });
        }
        
        /// <summary>
        /// tcFilename and tcfilename are two separate parameters that differ only in case, and both
        /// are forwarded. Mixing them up still compiles.
        /// </summary>
        public void getDospoatomarketinstructionAsync(string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getDospoatomarketinstruction(tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename);
            });
        }
        
        /// <summary>
        /// tnExtraLine is passed last, after the file name, and it has no default value.
        /// </summary>
        public void getDospoatobeninstructionAsync(string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getDospoatobeninstruction(tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
            });
        }
        
        /// <summary>
        /// The model object is captured by reference. If the caller changes it after this method
        /// returns, the background call may see those changes, depending on when serialization
        /// happens.
        /// </summary>
        public void SMSDetailsReportAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.SMSDetailsReport(vmodSMSDetailReportparam);
            });
        }
        
        /// <summary>
        /// The parameter object is shared with the caller until the request is serialized, so do
        /// not reuse or mutate it right after this call.
        /// </summary>
        public void getclientbrokslabdtlAsync(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getclientbrokslabdtl(mClientBrokerageParam);
            });
        }
        
        /// <summary>
        /// The criteria object is passed by reference into the background task.
        /// ExportDelSharesRptAsync takes the same type, and a single instance should not be changed
        /// while either call is still pending.
        /// </summary>
        public void GetDelSharesDematNameAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.GetDelSharesDematName(objDelSharesDematCriteria);
            });
        }
        
        public void ExportDelSharesRptAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.ExportDelSharesRpt(objDelSharesDematCriteria);
            });
        }
        
        /// <summary>
        /// Note the argument order here: file name, copies, then file type. Other print-file
        /// methods in this class use file type, copies, then file name.
        /// </summary>
        public void getDosClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getDosClientTurnplusbrok(_Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
            });
        }
        
        /// <summary>
        /// Several int parameters sit next to each other (settlement range, flags, session id), so
        /// a swap goes unnoticed by the compiler. OrderBy is passed last.
        /// </summary>
        public void getdosbrokdatecompareAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getdosbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy);
            });
        }
        
        public void UnPledgeInstructionAsync(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.UnPledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate);
            });
        }
        
        public void getUnPledgeeInstructionDosFileAsync(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getUnPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
            });
        }
        
        /// <summary>
        /// param is captured by reference and passed to getPoolDetailsRpt on a background task.
        /// </summary>
        public void getPoolDetailsRptAsync(Model.PoolDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getPoolDetailsRpt(param);
            });
        }
        
        /// <summary>
        /// The date and day count are passed as strings, and RunDate and RunTime are bools, unlike
        /// GlobalArbitrageDosAsync. The values are forwarded without parsing.
        /// </summary>
        public void getDormantDosFileAsync(string TransactionDate, string NoOfDays, string FileName, string cOutputFileName, bool RunDate, bool RunTime, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getDormantDosFile(TransactionDate, NoOfDays, FileName, cOutputFileName, RunDate, RunTime, tnNoOfCopies, tcCompnayName, tcAction);
            });
        }
        
        /// <summary>
        /// tnTotaldays and tnIncludepreviousyear are forwarded unchecked. A zero or negative day
        /// count is not caught here.
        /// </summary>
        public void getDormantaccountdetailsAsync(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType);
            });
        }
    }
}
