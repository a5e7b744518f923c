namespace FenraTo.ReportDataProxy {
    using System.ServiceModel;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Holds one queued GetBeneficiaryToClient request. The fields are copied in when the call
        /// is queued, so the worker reads a fixed snapshot rather than live UI values.
        /// </summary>
        private sealed class fyx {
            
            /// <summary>
            /// The client that queued the request. It supplies the TwoTier switch, the current user
            /// and the completion handler adoz.
            /// </summary>
            public MyServiceClient avgq;
            
            public int tnDatasessionid;
            
            public string tcCashsettlementfilter;
            
            public string tcPhysicalsettlementfilter;
            
            public string tcDematsettlementfilter;
            
            public System.DateTime tdHoldingupto;
            
            public string tcDpid;
            
            public int tnProductpickup;
            
            public int tnNotionalentries;
            
            public string tcDepository;
            
            public string tcFilepath;
            
            public System.DateTime tdTransactiondate;
            
            public string tcTransfercritieria;
            
            public string tcBackend;
            
            public System.DateTime tdExecutiondate;
            
            public string ClientCategory;
            
            public int tnIgnoreSpanclient;
            
            public int tnOfferforbuy;
            
            public string tcScripcode;
            
            public string tcExchangecode;
            
            public string tcBooktypecode;
            
            public int tnSettlement;
            
            public int tnIgnorePledgeqty;
            
            public System.DateTime tdPledgedate;
            
            public int tnCusaaccount;
            
            public int tnUccInstruction;
            
            /// <summary>
            /// Passed back unchanged in the event args, so the caller can match a completion to its
            /// request.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Runs the call away from the UI thread and always posts exactly one completion back,
            /// whether the call succeeded or failed.
            /// </summary>
            public void avgr() {
                // The out values are preset to empty strings and the result to null. If the call
                // throws before assigning them, the handler still receives these defaults instead
                // of unassigned values.
                MyServiceClient.fyx.Completion completion = new MyServiceClient.fyx.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.tcNseXmlfile = string.Empty;
                completion.tblInstruction = string.Empty;
                try {
                    // When TwoTier is set, the service class is created and called in-process with
                    // the current user object. Otherwise the call goes over a channel. Both paths
                    // must send the same values so either mode gives the same report.
                    if (this.avgq.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        // A new channel client is created for each call, so concurrent requests do
                        // not share channel state.
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // The channel signature puts the tblInstruction out parameter first,
                        // unlike the in-process call. The two argument lists cannot be copied into
                        // each other.
                        completion.mResult = Channel.GetBeneficiaryToClient(out completion.tblInstruction, this.tnDatasessionid, this.tcCashsettlementfilter, this.tcPhysicalsettlementfilter, this.tcDematsettlementfilter, this.tdHoldingupto, this.tcDpid, this.tnProductpickup, this.tnNotionalentries, this.tcDepository, this.tcFilepath, this.tdTransactiondate, this.tcTransfercritieria, this.tcBackend, this.tdExecutiondate, this.ClientCategory, this.tnIgnoreSpanclient, this.tnOfferforbuy, this.tcScripcode, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tnIgnorePledgeqty, this.tdPledgedate, this.tnCusaaccount, out completion.tcNseXmlfile, this.tnUccInstruction);
                    }

                }
                catch (System.Exception e) {
                    // Any exception, including a communication fault, is kept and delivered in the
                    // event args instead of being thrown on the worker thread, where nothing would
                    // observe it.
                    completion._Exception = e;
                }
                // Raise is posted to the WPF dispatcher so handlers run on the UI thread and can
                // touch controls. This needs Application.Current to exist when the call finishes.
                // BeginInvoke does not wait, so the worker returns without waiting for the
                // handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Carries one result, or one error, from the worker back to the UI thread.
            /// </summary>
            internal sealed class Completion {
                
                public MyServiceClient.fyx Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string tcNseXmlfile;
                
                public string tblInstruction;
                
                /// <summary>
                /// The handler is read when Raise runs, not when the request was queued. A handler
                /// removed in the meantime gets nothing, and with no handler the result is dropped.
                /// </summary>
                public void Raise() {
                    if ((this.Request.avgq.adoz != null)) {
                        // Cancelled is always passed as false. Keep the order of this array
                        // (result, tblInstruction, tcNseXmlfile) in step with the event args type
                        // that receives it.
                        this.Request.avgq.adoz(this.Request.avgq, new GetBeneficiaryToClientCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tblInstruction,
                                    this.tcNseXmlfile}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued getBenToPoolDosFile request. It has no out values, so only the list
        /// result and any error come back.
        /// </summary>
        private sealed class fyz {
            
            public MyServiceClient avgu;
            
            public string cOutputFileName;
            
            public string BenToPoolFile;
            
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;
            
            public string vuserState;
            
            public string ListFileName;
            
            public int tnDatasessionid;
            
            public string tcCashsettlementfilter;
            
            public string tcPhysicalsettlementfilter;
            
            public string tcDematsettlementfilter;
            
            public System.DateTime tdHoldingupto;
            
            public string tcDpid;
            
            public int tnProductpickup;
            
            public int tnNotionalentries;
            
            public string tcDepository;
            
            public string tcFilepath;
            
            public System.DateTime tdTransactiondate;
            
            public string tcTransfercritieria;
            
            public string tcBackend;
            
            public System.DateTime tdExecutiondate;
            
            public string ClientCategory;
            
            public object userState;
            
            /// <summary>
            /// Follows the same queue, call, capture and post pattern as the other request classes.
            /// </summary>
            public void avgv() {
                MyServiceClient.fyz.Completion completion = new MyServiceClient.fyz.Completion();
                completion.Request = this;
                completion._Exception = null;
                // Null stays as the result when the call throws. Handlers should check the error
                // before using it.
                completion.mResult = null;
                try {
                    if (this.avgu.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.getBenToPoolDosFile(this.cOutputFileName, this.BenToPoolFile, this.tnNoOfCopies, this.tcCompnayName, this.tcAction, this.vuserState, this.ListFileName, this.tnDatasessionid, this.tcCashsettlementfilter, this.tcPhysicalsettlementfilter, this.tcDematsettlementfilter, this.tdHoldingupto, this.tcDpid, this.tnProductpickup, this.tnNotionalentries, this.tcDepository, this.tcFilepath, this.tdTransactiondate, this.tcTransfercritieria, this.tcBackend, this.tdExecutiondate, this.ClientCategory);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured and passed to the handler, not rethrown.
                    completion._Exception = e;
                }
                // Hands back to the UI thread without waiting.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fyz Request;
                
                public System.Exception _Exception;
                
                public System.Collections.Generic.List<Model.clsZipFile> mResult;
                
                public void Raise() {
                    // Raised only if a handler is attached at the time the completion is
                    // processed.
                    if ((this.Request.avgu.adpa != null)) {
                        this.Request.avgu.adpa(this.Request.avgu, new getBenToPoolDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued GetBenToPoolExport request. It also returns a warning message beside
        /// the zip result.
        /// </summary>
        private sealed class fzb {
            
            public MyServiceClient avgy;
            
            public string ListFileName;
            
            public string BentopoolFile;
            
            public string SerialMaxEntries;
            
            public string tcCertificatesubject;
            
            public string tcDpcode;
            
            public int tnDirectexport;
            
            public int tndatasessionid;
            
            public System.DateTime tdExecutiondate;
            
            public string tcOperation;
            
            public string tcTransfercriteria;
            
            public int tnEdpmversion;
            
            public int tnSpeedeexport;
            
            public int tnPrefixformat;
            
            public string tcTransferreasoncode;
            
            public string tctransfer;
            
            public int tnPhysicaltransfer;
            
            public int tnOfferforbuy;
            
            public int tnCusaaccount;
            
            public string tcNseXmlfile;
            
            public int tnEasiformat;
            
            public int tnUccFormat;
            
            public int tnBlockwithearlypayin;
            
            public object userState;
            
            /// <summary>
            /// The warning message is preset to an empty string so that a failed call still reports
            /// a non-null warning.
            /// </summary>
            public void avgz() {
                MyServiceClient.fzb.Completion completion = new MyServiceClient.fzb.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // This default is what the handler sees if the call throws before the out
                // parameter is assigned.
                completion.WarningMsg = string.Empty;
                try {
                    if (this.avgy.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // This is the channel ordering, with the out parameter first.
                        completion.mResult = Channel.GetBenToPoolExport(out completion.WarningMsg, this.ListFileName, this.BentopoolFile, this.SerialMaxEntries, this.tcCertificatesubject, this.tcDpcode, this.tnDirectexport, this.tndatasessionid, this.tdExecutiondate, this.tcOperation, this.tcTransfercriteria, this.tnEdpmversion, this.tnSpeedeexport, this.tnPrefixformat, this.tcTransferreasoncode, this.tctransfer, this.tnPhysicaltransfer, this.tnOfferforbuy, this.tnCusaaccount, this.tcNseXmlfile, this.tnEasiformat, this.tnUccFormat, this.tnBlockwithearlypayin);
                    }

                }
                catch (System.Exception e) {
                    // The exception travels to the handler in the event args.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzb Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string WarningMsg;
                
                public void Raise() {
                    if ((this.Request.avgy.adpb != null)) {
                        // Keep the result and then WarningMsg in this array, in step with the args
                        // type.
                        this.Request.avgy.adpb(this.Request.avgy, new GetBenToPoolExportCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.WarningMsg}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued bentopoolnotional request. The list in tcInstruction is held by
        /// reference, so changes made to it after queuing may be seen by the call.
        /// </summary>
        private sealed class fzd {
            
            public MyServiceClient avhc;
            
            public string tcFilename;
            
            public int tnNotionalentries;
            
            public string tcBentopoolxmlfile;
            
            public System.Collections.Generic.List<Model.GetBeneficiaryToPool> tcInstruction;
            
            public System.DateTime tdTransactiondate;
            
            public string tcBackend;
            
            public System.DateTime tdExecutiondate;
            
            public string tcDepository;
            
            public string tcTransfercritieria;
            
            public string tcBentopoolsettlementfilter;
            
            public object userState;
            
            public void avhd() {
                MyServiceClient.fzd.Completion completion = new MyServiceClient.fzd.Completion();
                completion.Request = this;
                completion._Exception = null;
                // The result is a string here, and it stays null on failure.
                completion.mResult = null;
                try {
                    if (this.avhc.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.bentopoolnotional(this.tcFilename, this.tnNotionalentries, this.tcBentopoolxmlfile, this.tcInstruction, this.tdTransactiondate, this.tcBackend, this.tdExecutiondate, this.tcDepository, this.tcTransfercritieria, this.tcBentopoolsettlementfilter);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured and passed on, not thrown.
                    completion._Exception = e;
                }
                // Posts the completion to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzd Request;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Request.avhc.adpc != null)) {
                        this.Request.avhc.adpc(this.Request.avhc, new bentopoolnotionalCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued GetDeliveryPositinDet request.
        /// </summary>
        private sealed class fzf {
            
            public MyServiceClient avhg;
            
            public string tcSlipbookxmlfile;
            
            public string tcDpid;
            
            public string tcDepository;
            
            public System.DateTime tdExecutiondate;
            
            public string tcCashsettlementfilter;
            
            public string tcExcashsettlementfilter;
            
            public string tcOrderby;
            
            public string tcInstructiontype;
            
            public int tnProductBreakup;
            
            public System.DateTime tdTransDate;
            
            public object userState;
            
            public void avhh() {
                MyServiceClient.fzf.Completion completion = new MyServiceClient.fzf.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avhg.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.GetDeliveryPositinDet(this.tcSlipbookxmlfile, this.tcDpid, this.tcDepository, this.tdExecutiondate, this.tcCashsettlementfilter, this.tcExcashsettlementfilter, this.tcOrderby, this.tcInstructiontype, this.tnProductBreakup, this.tdTransDate);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                // Posts to the UI thread without waiting.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzf Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Request.avhg.adpd != null)) {
                        this.Request.avhg.adpd(this.Request.avhg, new GetDeliveryPositinDetCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued getDelPosDosFile request.
        /// </summary>
        private sealed class fzh {
            
            public MyServiceClient avhk;
            
            public string cOutputFileName;
            
            public int tnNoOfCopies;
            
            public string ListFileName;
            
            public string tcAction;
            
            public string vuserState;
            
            public string DpName;
            
            public System.DateTime tdExecutiondate;
            
            public System.DateTime tdTransactiondate;
            
            public string DpID;
            
            public string Depository;
            
            public string Address;
            
            public int lnExtraBlankLine;
            
            public string tcInstructionType;
            
            public object userState;
            
            public void avhl() {
                MyServiceClient.fzh.Completion completion = new MyServiceClient.fzh.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avhk.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.getDelPosDosFile(this.cOutputFileName, this.tnNoOfCopies, this.ListFileName, this.tcAction, this.vuserState, this.DpName, this.tdExecutiondate, this.tdTransactiondate, this.DpID, this.Depository, this.Address, this.lnExtraBlankLine, this.tcInstructionType);
                    }

                }
                catch (System.Exception e) {
                    // The error goes to the handler rather than up the stack.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzh Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Request.avhk.adpe != null)) {
                        this.Request.avhk.adpe(this.Request.avhk, new getDelPosDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued DosDelBrokChkFileCreation request.
        /// </summary>
        private sealed class fzj {
            
            public MyServiceClient avho;
            
            public string cZipFileName;
            
            public string calledFor;
            
            public int tnCopies;
            
            public string CompName;
            
            public string tcOutputFilename;
            
            public System.DateTime tcTransactionDate;
            
            public object userState;
            
            public void avhp() {
                MyServiceClient.fzj.Completion completion = new MyServiceClient.fzj.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avho.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.DosDelBrokChkFileCreation(this.cZipFileName, this.calledFor, this.tnCopies, this.CompName, this.tcOutputFilename, this.tcTransactionDate);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzj Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Request.avho.adpf != null)) {
                        this.Request.avho.adpf(this.Request.avho, new DosDelBrokChkFileCreationCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued getDeliverybrokeragecheck request, which takes only a settlement
        /// filter.
        /// </summary>
        private sealed class fzl {
            
            public MyServiceClient avhs;
            
            public string tcSettlementfilter;
            
            public object userState;
            
            public void avht() {
                MyServiceClient.fzl.Completion completion = new MyServiceClient.fzl.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avhs.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.getDeliverybrokeragecheck(this.tcSettlementfilter);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzl Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Request.avhs.adpg != null)) {
                        this.Request.avhs.adpg(this.Request.avhs, new getDeliverybrokeragecheckCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued Liquidationletter request.
        /// </summary>
        private sealed class fzn {
            
            public MyServiceClient avhw;
            
            public int tnAngleselection;
            
            public int tnTampleteField;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            /// <summary>
            /// Filled by the call's out parameter and read by Raise through Request. It is not part
            /// of Completion like the other out values.
            /// </summary>
            public string p_Error;
            
            public object userState;
            
            public void avhx() {
                MyServiceClient.fzn.Completion completion = new MyServiceClient.fzn.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avhw.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // Here the channel call keeps the same order as the in-process call, with
                        // the out parameter last.
                        completion.mResult = Channel.Liquidationletter(this.tnAngleselection, this.tnTampleteField, this.tcMainstring, this.tcSubstring, out this.p_Error);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzn Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Request.avhw.adph != null)) {
                        // p_Error is read from the request, where the call wrote it, and is placed
                        // second in the array.
                        this.Request.avhw.adph(this.Request.avhw, new LiquidationletterCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.Request.p_Error}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued Liquidationletter_WPF request, which returns an XML file name beside
        /// the zip.
        /// </summary>
        private sealed class fzp {
            
            public MyServiceClient avia;
            
            public int tnAngleselection;
            
            public int tnTampleteField;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public object userState;
            
            public void avib() {
                MyServiceClient.fzp.Completion completion = new MyServiceClient.fzp.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // Preset to an empty string so that a failed call still hands over a non-null file
                // name.
                completion.tcXMLFileName = string.Empty;
                try {
                    if (this.avia.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // Over the channel, the out file name is the first argument.
                        completion.mResult = Channel.Liquidationletter_WPF(out completion.tcXMLFileName, this.tnAngleselection, this.tnTampleteField, this.tcMainstring, this.tcSubstring);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzp Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string tcXMLFileName;
                
                public void Raise() {
                    if ((this.Request.avia.adpi != null)) {
                        this.Request.avia.adpi(this.Request.avia, new Liquidationletter_WPFCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tcXMLFileName}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued GetLiqLayoutDetail request. It has no inputs apart from the user state.
        /// </summary>
        private sealed class fzr {
            
            public MyServiceClient avie;
            
            public object userState;
            
            public void avif() {
                MyServiceClient.fzr.Completion completion = new MyServiceClient.fzr.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avie.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.GetLiqLayoutDetail();
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzr Request;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Request.avie.adpj != null)) {
                        this.Request.avie.adpj(this.Request.avie, new GetLiqLayoutDetailCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued GetLiqLayoutDetail_WPF request, which returns a file name as an out
        /// value.
        /// </summary>
        private sealed class fzt {
            
            public MyServiceClient avii;
            
            public object userState;
            
            public void avij() {
                MyServiceClient.fzt.Completion completion = new MyServiceClient.fzt.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // Preset to an empty string so that the handler gets it even if the call throws.
                completion.tcFileName = string.Empty;
                try {
                    if (this.avii.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.GetLiqLayoutDetail_WPF(out completion.tcFileName);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzt Request;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public string tcFileName;
                
                public void Raise() {
                    if ((this.Request.avii.adpk != null)) {
                        this.Request.avii.adpk(this.Request.avii, new GetLiqLayoutDetail_WPFCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tcFileName}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued SendLiquidationLetterMail request.
        /// </summary>
        private sealed class fzv {
            
            public MyServiceClient avim;
            
            public string reportTypeName;
            
            public string pResult;
            
            public object userState;
            
            public void avin() {
                MyServiceClient.fzv.Completion completion = new MyServiceClient.fzv.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.avim.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.SendLiquidationLetterMail(this.reportTypeName, out this.pResult);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzv Request;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Request.avim.adpl != null)) {
                        this.Request.avim.adpl(this.Request.avim, new SendLiquidationLetterMailCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued GetExContractprint request. _ListContract is held by reference, not
        /// copied.
        /// </summary>
        private sealed class fzx {
            
            public MyServiceClient aviq;
            
            public System.Collections.Generic.List<Model.Institutionalsumm> _ListContract;
            
            public System.DateTime tdTrandate;
            
            public int tnInstrateupdate;
            
            public string tcOutput;
            
            public int tnIgnoresubbroker;
            
            public int tnIgnoreeconfirm;
            
            public int tnIgnoreFamily;
            
            public string tcScripfilter;
            
            public int tnPrintbouncedcontract;
            
            public string tcClientfilter;
            
            public int tnOnlyfailures;
            
            public int tnSortorder;
            
            public int tnNewFormat;
            
            public int tnUseStrikeprice;
            
            public string tcOptionname;
            
            public bool tblasttradedt;
            
            public string GetExContract;
            
            public int tnNoofCopies;
            
            public int tnGSTContract;
            
            public string tcBuysellindicator;
            
            public int tnEnableclearcorp;
            
            public int tnentireproduct;
            
            public int tnproductcode;
            
            public object userState;
            
            public void avir() {
                MyServiceClient.fzx.Completion completion = new MyServiceClient.fzx.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // Preset to an empty string so that a failed call still reports a non-null XML
                // file name.
                completion.lcXmlFile = string.Empty;
                try {
                    if (this.aviq.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // Over the channel, lcXmlFile is the first argument.
                        completion.mResult = Channel.GetExContractprint(out completion.lcXmlFile, this._ListContract, this.tdTrandate, this.tnInstrateupdate, this.tcOutput, this.tnIgnoresubbroker, this.tnIgnoreeconfirm, this.tnIgnoreFamily, this.tcScripfilter, this.tnPrintbouncedcontract, this.tcClientfilter, this.tnOnlyfailures, this.tnSortorder, this.tnNewFormat, this.tnUseStrikeprice, this.tcOptionname, this.tblasttradedt, this.GetExContract, this.tnNoofCopies, this.tnGSTContract, this.tcBuysellindicator, this.tnEnableclearcorp, this.tnentireproduct, this.tnproductcode);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzx Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string lcXmlFile;
                
                public void Raise() {
                    if ((this.Request.aviq.adpm != null)) {
                        // Keep the result and then lcXmlFile in this array, in step with the args
                        // type.
                        this.Request.aviq.adpm(this.Request.aviq, new GetExContractprintCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.lcXmlFile}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one queued GetCashEquivalents request. StartDate and EndDate are sent as given,
        /// with no check of their order here.
        /// </summary>
        private sealed class fzz {
            
            public MyServiceClient aviu;
            
            public int tdAngleSelection;
            
            public string tcCollateralstatus;
            
            public int EntireDates;
            
            public System.DateTime StartDate;
            
            public System.DateTime EndDate;
            
            public object userState;
            
            public void aviv() {
                MyServiceClient.fzz.Completion completion = new MyServiceClient.fzz.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.aviu.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = Channel.GetCashEquivalents(this.tdAngleSelection, this.tcCollateralstatus, this.EntireDates, this.StartDate, this.EndDate);
                    }

                }
                catch (System.Exception e) {
                    // The error is captured for the handler.
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.fzz Request;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Request.aviu.adpn != null)) {
                        // Cancelled is always false, and the user state is returned unchanged.
                        this.Request.aviu.adpn(this.Request.aviu, new GetCashEquivalentsCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed partial class gab {
            
            /// <summary>
            /// The owning client, as in the other request classes.
            /// </summary>
            public MyServiceClient aviy;
            
            /// <summary>
            /// Held by reference, so changes made to it after queuing may be seen by the call.
            /// </summary>
            public Model.ModBreakupParamSC _Param;
            
            public object userState;
        }
    }
}
