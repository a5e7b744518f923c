/*
 * Adds fire-and-forget asynchronous wrappers to a WCF client for report, demat, payout,
 * inter-settlement and output-file operations. Each ...Async method starts a task that calls the
 * matching synchronous operation on base.Channel. It packs the return value, plus any out values,
 * into an object array and catches any exception. It then raises that operation's ...Completed
 * event with the results, the error, a cancelled flag of false and the caller's userState. No Task
 * is returned, so a caller learns of completion only by subscribing to the event before making the
 * call.
 */
#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Completion event whose args type carries the result of its operation; like the other
        /// ...Completed events, it delivers results only to handlers attached when the event is
        /// raised.
        /// </summary>
        public event System.EventHandler<SebiMTFDatFilesCompletedEventArgs> SebiMTFDatFilesCompleted;

        public event System.EventHandler<getEmailReportCompletedEventArgs> getEmailReportCompleted;

        public event System.EventHandler<getNBFCLedgerStockCompletedEventArgs> getNBFCLedgerStockCompleted;

        public event System.EventHandler<getCashDerFinPortRptCompletedEventArgs> getCashDerFinPortRptCompleted;

        public event System.EventHandler<getWinActualprofitloss4PreviewCompletedEventArgs> getWinActualprofitloss4PreviewCompleted;

        public event System.EventHandler<getNSDLVoucherDetailsCompletedEventArgs> getNSDLVoucherDetailsCompleted;

        /// <summary>
        /// The new modifier hides ClientBase.Abort, so a call made through a MyServiceClient
        /// reference returns without doing anything, while a call through a
        /// ClientBase&lt;MyService&gt; reference still reaches the base method.
        /// </summary>
        public new void Abort() {
        }

        /// <summary>
        /// Returns at once; the service result arrives later through GetShortageReportNameCompleted
        /// on whatever thread runs the task, so a handler that touches UI state must marshal back
        /// itself.
        /// </summary>
        public void GetShortageReportNameAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            // StartNew uses TaskScheduler.Current, which is the thread pool unless this is called
            // from inside a task running on another scheduler.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Stays null when the channel call throws, so the completed args then hold null
                // results alongside a non-null error.
                object[] results = null;
                System.Exception error = null;
                try {
                    // One-element array: slot 0 holds the operation's return value, and the
                    // completed args read it from there.
                    results = new object[] { base.Channel.GetShortageReportName(objShortageDeliveryEntity) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                // Copying the delegate to a local first means a handler removed between the null
                // check and the call cannot cause a NullReferenceException.
                System.EventHandler<GetShortageReportNameCompletedEventArgs> handler = this.GetShortageReportNameCompleted;
                // With no subscriber, both the result and any captured error are discarded without
                // a trace.
                if (handler != null) {
                    // The false argument marks the call as not cancelled, since these wrappers
                    // offer no cancellation. userState comes back unchanged so a caller with
                    // several calls in flight can match each completion to its request. An
                    // exception thrown by a handler escapes into the task, which nothing holds or
                    // awaits.
                    handler(this, new GetShortageReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Unlike the single-result wrappers, this operation also returns five out values, and all
        /// six travel to the handler in one array.
        /// </summary>
        public void RefreshBenChgParamAsync(Model.BenCharParam vBenCharParam, string cOptionName, string LDDalvezoBranch, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    // Out arguments need real local variables, so these are declared inside the
                    // lambda and filled by the channel call.
                    string tcOutputfile, jvSaveFileMsg, dpSaveFileMsg, CsvFileName;
                    Model.clsZipFile SaveFile;
                    Model.clsZipFile result = base.Channel.RefreshBenChgParam(out tcOutputfile, out SaveFile, out jvSaveFileMsg, out dpSaveFileMsg, out CsvFileName, vBenCharParam, cOptionName, LDDalvezoBranch);
                    // Slot order is fixed: [0] return value, [1] tcOutputfile, [2] SaveFile, [3]
                    // jvSaveFileMsg, [4] dpSaveFileMsg, [5] CsvFileName. Inserting or reordering
                    // an entry shifts every index after it for any code reading the completed
                    // args.
                    results = new object[] { result, tcOutputfile, SaveFile, jvSaveFileMsg, dpSaveFileMsg, CsvFileName };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<RefreshBenChgParamCompletedEventArgs> handler = this.RefreshBenChgParamCompleted;
                if (handler != null) {
                    handler(this, new RefreshBenChgParamCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Single-result wrapper: the two strings are forwarded as given, and the service's return
        /// value lands in slot 0.
        /// </summary>
        public void BenChgCSVAsync(string CsvFileName, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.BenChgCSV(CsvFileName, OptionName) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<BenChgCSVCompletedEventArgs> handler = this.BenChgCSVCompleted;
                if (handler != null) {
                    handler(this, new BenChgCSVCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// ListCode is a reference captured by the lambda, so changes the caller makes to the list
        /// before the task sends the request are included in what is sent. The DateTime and other
        /// value parameters are copied when the method is called.
        /// </summary>
        public void GetBenificiaryClientPDFAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, string filename, int clientWise, string Address1, string address2, string cBothSide, bool bBenToPool, bool bOffMkt, bool bIntSettle, System.DateTime tdEntryDate, System.Collections.Generic.List<Model.dpChargesOffSet> ListCode, string RangeType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    // Fourteen arguments are forwarded positionally; several adjacent ones share a
                    // type (strings, bools), so swapping two would still compile but send the
                    // wrong values.
                    results = new object[] { base.Channel.GetBenificiaryClientPDF(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, cBothSide, bBenToPool, bOffMkt, bIntSettle, tdEntryDate, ListCode, RangeType) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetBenificiaryClientPDFCompletedEventArgs> handler = this.GetBenificiaryClientPDFCompleted;
                if (handler != null) {
                    handler(this, new GetBenificiaryClientPDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// No argument is checked here. The int option parameters such as tnCreditInterest and
        /// tnSetoff, and tnChargeabove, pass straight to the service, which alone decides what
        /// values are accepted.
        /// </summary>
        public void GetSpaninterestcalculationPDFAsync(string firm, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, string telnoFen, string filename, int clientWise, string Address1, string address2, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetSpaninterestcalculationPDF(firm, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, telnoFen, filename, clientWise, Address1, address2) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs> handler = this.GetSpaninterestcalculationPDFCompleted;
                if (handler != null) {
                    handler(this, new GetSpaninterestcalculationPDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Shares its fifteen-parameter signature with GetActualDematDataAsync and
        /// GetInterSettlementTransferAsync. The three differ only in the channel operation called
        /// and the event raised.
        /// </summary>
        public void GetPayoutInstructionAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    // tnLastserialno, tnStartserial and tnEndserial are long while
                    // tnEntireserialno is int, and the order must match the service contract
                    // exactly.
                    results = new object[] { base.Channel.GetPayoutInstruction(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetPayoutInstructionCompletedEventArgs> handler = this.GetPayoutInstructionCompleted;
                if (handler != null) {
                    handler(this, new GetPayoutInstructionCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// vuserState is a string sent to the service as an ordinary argument, whereas userState
        /// never leaves the client and only returns in the completed args.
        /// </summary>
        public void getPayoutInstructionDosFileAsync(string _listFileName, string Depositor, string DPID, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcAction, string vuserState, bool ExtraBlankLine, bool DpName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getPayoutInstructionDosFile(_listFileName, Depositor, DPID, ExecutionDate, cOutputFileName, tnNoOfCopies, tcAction, vuserState, ExtraBlankLine, DpName) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getPayoutInstructionDosFileCompletedEventArgs> handler = this.getPayoutInstructionDosFileCompleted;
                if (handler != null) {
                    handler(this, new getPayoutInstructionDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Same argument set as GetPayoutInstructionAsync, forwarded in the same order to a
        /// different operation.
        /// </summary>
        public void GetActualDematDataAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetActualDematData(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetActualDematDataCompletedEventArgs> handler = this.GetActualDematDataCompleted;
                if (handler != null) {
                    handler(this, new GetActualDematDataCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Forwards twelve arguments in order. tcCompnayName is passed under the contract's own
        /// spelling, and ExtraBlankLine goes last.
        /// </summary>
        public void getActualDematDataDosFileAsync(string _listFileName, string Depositor, string DPID, string CMCLIENTID, string MarketType, System.DateTime ExecutionDate, string ForLast, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, bool ExtraBlankLine, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getActualDematDataDosFile(_listFileName, Depositor, DPID, CMCLIENTID, MarketType, ExecutionDate, ForLast, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, ExtraBlankLine) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getActualDematDataDosFileCompletedEventArgs> handler = this.getActualDematDataDosFileCompleted;
                if (handler != null) {
                    handler(this, new getActualDematDataDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Third wrapper with the shared fifteen-parameter signature; the result lands in slot 0 of
        /// GetInterSettlementTransferCompleted's args.
        /// </summary>
        public void GetInterSettlementTransferAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetInterSettlementTransfer(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetInterSettlementTransferCompletedEventArgs> handler = this.GetInterSettlementTransferCompleted;
                if (handler != null) {
                    handler(this, new GetInterSettlementTransferCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// FileName sits between DPID and ExecutionDate here, unlike the other DOS-file wrappers,
        /// so argument order must follow this signature, not theirs.
        /// </summary>
        public void getInterSettlementDosFileAsync(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getInterSettlementDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getInterSettlementDosFileCompletedEventArgs> handler = this.getInterSettlementDosFileCompleted;
                if (handler != null) {
                    handler(this, new getInterSettlementDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// getAMLDosFileAsync, getChequeDosFileAsync and getCTCLDosFileAsync take the same four
        /// arguments. They differ only in which channel operation runs and which completion event
        /// reports it.
        /// </summary>
        public void getAMLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getAMLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getAMLDosFileCompletedEventArgs> handler = this.getAMLDosFileCompleted;
                if (handler != null) {
                    handler(this, new getAMLDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Same pattern: the result goes to slot 0, or an exception goes to the error of
        /// getChequeDosFileCompleted's args, with nothing returned to the caller.
        /// </summary>
        public void getChequeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getChequeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getChequeDosFileCompletedEventArgs> handler = this.getChequeDosFileCompleted;
                if (handler != null) {
                    handler(this, new getChequeDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        /// <summary>
        /// Same pattern as the two wrappers above, reporting through getCTCLDosFileCompleted;
        /// tnNoOfCopies is passed unchanged, with no range check on this side.
        /// </summary>
        public void getCTCLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getCTCLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction) };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getCTCLDosFileCompletedEventArgs> handler = this.getCTCLDosFileCompleted;
                if (handler != null) {
                    handler(this, new getCTCLDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }
    }
}
#pragma warning restore 1591
