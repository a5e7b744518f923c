/*
 * Runs each day-to-day operation without blocking the caller and reports the outcome through that
 * operation's Completed event. Every method queues a delegate with Task.Factory.StartNew. Inside
 * it, when TwoTier is true, a business-layer object built from CurrentUserObj does the work in
 * process; otherwise a new client from ServiceFactory.CreateDayToDayClient makes the same call
 * remotely. Any exception is caught and kept rather than rethrown. The result, any out values and
 * the kept exception are then posted with BeginInvoke to the WPF application dispatcher, so
 * Completed handlers run on the UI thread and receive the caller's userState.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <remarks/>
        public void poatomarketinstructionAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorenbfcfirm, string tcNbfcFirmnumber, int tnOnlylasclient, int tnSpicepoa, int tnCheckholding, int multiDP, string tcResponseFile, int tnPoainNbfc, string tcSecuritiesFirmnumber, string OptionName, int tnOfferforbuy, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcOperation, int tnIgnoreSpanclient, System.DateTime tdTransactiondate, string tcScripfilter, string tcPoadpid, string tcPoadpcode, int tnOnlyFinance, System.DateTime tdFinancedate, int tnUseallPoaid, string tcEarlyPayinsettlement, int tnNonpoastocks, int tnUsedeemedpayin, int tnUseonlyunpledge, int tnChecksegment, int tnMarketHoursPayin, int tnOtprejectedrecords, System.DateTime tdOtpdate, object userState = null) {
            // The task is neither stored nor awaited, so this method returns at once and the
            // Completed event is the only way to learn the result or the failure. Several calls
            // can be in flight together and may complete in any order.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                // Holds a failure from either path so it can travel to the event args instead of
                // escaping the task.
                System.Exception _Exception = null;
                // Stays null when the call throws, because the assignment below never runs, so a
                // handler sees a null result paired with the exception.
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier chooses in-process or remote execution. A new bllPOAPayin is built
                    // for every call, so nothing carries over between calls on this path.
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllPOAPayin(this.CurrentUserObj).poatomarketinstruction(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdPoadate, tcDpid, tnProductpickup, tcDepository,tcTransfercritieria, tcBackend, tdExecutiondate, tnTimeselection, tdStartdate, tdEnddate, tnIgnorenbfcfirm,tcNbfcFirmnumber, tnOnlylasclient, tnSpicepoa,tnCheckholding, multiDP, tcResponseFile,   tnPoainNbfc, tcSecuritiesFirmnumber, OptionName, tnOfferforbuy,tcExchangecode, tcBooktype, tcBooktypecode,tnSettlement, tcOperation, tnIgnoreSpanclient, tdTransactiondate,tcScripfilter, tcPoadpid, tcPoadpcode, tnOnlyFinance, tdFinancedate,tnUseallPoaid, tcEarlyPayinsettlement, tnNonpoastocks, tnUsedeemedpayin,tnUseonlyunpledge, tnChecksegment, tnMarketHoursPayin,tnOtprejectedrecords, tdOtpdate);
                    } else {
                        // The remote path uses a separate client from ServiceFactory, not this
                        // instance's own channel, although this class derives from ClientBase.
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Both branches forward the same inputs in the same order, so a new
                        // parameter must be added to both calls and to this method's signature
                        // together.
                        mResult = client.poatomarketinstruction(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdPoadate, tcDpid, tnProductpickup, tcDepository,tcTransfercritieria, tcBackend, tdExecutiondate, tnTimeselection, tdStartdate, tdEnddate, tnIgnorenbfcfirm,tcNbfcFirmnumber, tnOnlylasclient, tnSpicepoa,tnCheckholding, multiDP, tcResponseFile,   tnPoainNbfc, tcSecuritiesFirmnumber, OptionName, tnOfferforbuy,tcExchangecode, tcBooktype, tcBooktypecode,tnSettlement, tcOperation, tnIgnoreSpanclient, tdTransactiondate,tcScripfilter, tcPoadpid, tcPoadpcode, tnOnlyFinance, tdFinancedate,tnUseallPoaid, tcEarlyPayinsettlement, tnNonpoastocks, tnUsedeemedpayin,tnUseonlyunpledge, tnChecksegment, tnMarketHoursPayin,tnOtprejectedrecords, tdOtpdate);
                    }
                }
                catch (System.Exception ex) {
                    // Catching every exception type keeps failures on the same reporting route as
                    // results, including failures that occur while the client is being created.
                    _Exception = ex;
                }
                // BeginInvoke queues the completion on the UI dispatcher and returns without
                // waiting, so the background task ends right after this line while the handler
                // runs later on the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // The handler field is read on the UI thread. If no handler is attached at
                    // that moment, the result and any exception are discarded without notice.
                    if ((this.poatomarketinstructionCompleted != null)) {
                        // The cancelled flag is false here and in every other method of this
                        // class, since none offers a way to cancel. userState is passed back
                        // unchanged so a caller can match each completion to its request.
                        this.poatomarketinstructionCompleted(this, new poatomarketinstructionCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void poaExportAsync(int tnDatasessionid, string tcCertificateSubject, string tcDpid, long tnChequeno, int tnLasclients, string tcBackend, int tnHoldingbalance, string tcPoaFile, System.DateTime tdExecutiondate, int tnSpicePoa, string tcFilepath, int tnMultidp, int tnDirectexport, int tnNsdledpm, int tnSettlementPocket, string tcTransferto, string tcDepository, int tnPrefixformat, int tnReasoncode, string tcReasondesc, int tnPhysicaltransfer, string tcPoadpid, string tcPoadpcode, string tcPrefix, int tnBatchnumber, int tnOfferforbuy, int tnDireExpLDDp, System.DateTime tdPoadate, string tcOption, int tnEasiformat, int tnNonpoastocks, int tnTransnetformat, int tnEdisnsdlearlypayin, int tnDirectAPI, int tnMarketHoursPayin, string tcExchangeOperation, string tcDdpiPoaid, string tcDdpiPoacode, int tnUccCompulsory, object userState = null) {
            // Works like poatomarketinstructionAsync, but the export returns two further values
            // through out parameters besides its main result, and all three reach the handler.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                // WarningMsg starts as string.Empty and loGrid as null. If the call fails before
                // setting them, the handler receives these defaults.
                Model.clsZipFile mResult = null;Model.clsZipFile loGrid = null;string WarningMsg = string.Empty;
                try {
                    if (this.TwoTier == true) {
                        // The in-process overload takes out WarningMsg right after tcOption and
                        // out loGrid right after tnMarketHoursPayin. Out arguments write straight
                        // into these locals, so a throw after they are set leaves them filled.
                        mResult = new BLL.bllPOAPayin(this.CurrentUserObj).poaExport(tnDatasessionid, tcCertificateSubject, tcDpid, tnChequeno, tnLasclients, tcBackend, tnHoldingbalance, tcPoaFile, tdExecutiondate, tnSpicePoa, tcFilepath, tnMultidp, tnDirectexport, tnNsdledpm, tnSettlementPocket, tcTransferto, tcDepository, tnPrefixformat, tnReasoncode, tcReasondesc, tnPhysicaltransfer, tcPoadpid, tcPoadpcode, tcPrefix, tnBatchnumber, tnOfferforbuy, tnDireExpLDDp, tdPoadate, tcOption, out WarningMsg, tnEasiformat, tnNonpoastocks, tnTransnetformat, tnEdisnsdlearlypayin, tnDirectAPI, tnMarketHoursPayin, out loGrid, tcExchangeOperation, tcDdpiPoaid, tcDdpiPoacode, tnUccCompulsory);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The remote signature puts out WarningMsg first but keeps out loGrid in
                        // the middle. Parameter positions therefore differ between the two calls,
                        // and each call has to be edited on its own.
                        mResult = client.poaExport(out WarningMsg, tnDatasessionid, tcCertificateSubject, tcDpid, tnChequeno, tnLasclients, tcBackend, tnHoldingbalance, tcPoaFile, tdExecutiondate, tnSpicePoa, tcFilepath, tnMultidp, tnDirectexport, tnNsdledpm, tnSettlementPocket, tcTransferto, tcDepository, tnPrefixformat, tnReasoncode, tcReasondesc, tnPhysicaltransfer, tcPoadpid, tcPoadpcode, tcPrefix, tnBatchnumber, tnOfferforbuy, tnDireExpLDDp, tdPoadate, tcOption, tnEasiformat, tnNonpoastocks, tnTransnetformat, tnEdisnsdlearlypayin, tnDirectAPI, tnMarketHoursPayin, out loGrid, tcExchangeOperation, tcDdpiPoaid, tcDdpiPoacode, tnUccCompulsory);
                    }
                } catch (System.Exception ex) {
                    // The exception is recorded together with whatever WarningMsg and loGrid
                    // already hold, and all of them are reported side by side.
                    _Exception = ex;
                }
                // Completion follows the same dispatcher route as in every other method, so
                // poaExportCompleted handlers may touch UI objects directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.poaExportCompleted != null)) {
                        // Results are packed as mResult, WarningMsg, loGrid. These positions must
                        // stay aligned with the way poaExportCompletedEventArgs reads them.
                        this.poaExportCompleted(this, new poaExportCompletedEventArgs(new object[] {
                                        mResult, WarningMsg, loGrid}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void setPoastkupdateAsync(string tcPoaxmlfile, System.DateTime tdPoadate, object userState = null) {
            // Sends a string and a date to setPoastkupdate and reports its string reply. The flow
            // matches the other methods, but with only two inputs.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                // A null reply and a failed call look the same in the result slot, so handlers
                // must check the exception to tell them apart.
                string mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // tcPoaxmlfile is passed through as a plain string on both paths. This
                        // proxy does not open or inspect it.
                        mResult =   new BLL.bllPOAPayin(this.CurrentUserObj).setPoastkupdate(tcPoaxmlfile, tdPoadate);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The remote call gets the same two arguments in the same order as the
                        // in-process call.
                        mResult = client.setPoastkupdate(tcPoaxmlfile, tdPoadate);
                    }
                } catch (System.Exception ex) {
                    // Failures go only to the event, never to the caller of setPoastkupdateAsync,
                    // which has already returned.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.setPoastkupdateCompleted != null)) {
                        // The single-element results array holds the string reply, or null after a
                        // failure.
                        this.setPoastkupdateCompleted(this, new setPoastkupdateCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void getMasterDtlsAsync(object userState = null) {
            // Takes no inputs except userState and reports a clsZipFile through
            // getMasterDtlsCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        // Master details come from BllManualTransEntryMTC, the business class that
                        // the manual-entry methods below also use, not from bllPOAPayin.
                        mResult = new BLL.BllManualTransEntryMTC(this.CurrentUserObj).getMasterDtls();
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The remote getMasterDtls takes no arguments, so only the choice of path
                        // differs between the branches.
                        mResult = client.getMasterDtls();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getMasterDtlsCompleted != null)) {
                        // A null result with a null exception means the call itself returned null,
                        // because the catch is the only place that sets _Exception.
                        this.getMasterDtlsCompleted(this, new getMasterDtlsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void CompanyForExchange_BooktypeAsync(string tcExchangecode, string tcBooktypecode, int tnFullstkcode, string tcDbfalias, int tnIndexorder, int tnDatasessionid, string tcMainstring, int tnAngleselection, object userState = null) {
            // Forwards eight inputs, unchanged and in the same order, to
            // CompanyForExchange_Booktype on whichever path TwoTier selects.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        // A fresh BllManualTransEntryMTC is constructed for this one call, so its
                        // state does not carry into the next call.
                        mResult = new BLL.BllManualTransEntryMTC(this.CurrentUserObj).CompanyForExchange_Booktype(tcExchangecode, tcBooktypecode, tnFullstkcode, tcDbfalias, tnIndexorder, tnDatasessionid, tcMainstring, tnAngleselection);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Keep this argument list in step with the in-process call above, because
                        // both must describe the same operation.
                        mResult = client.CompanyForExchange_Booktype(tcExchangecode, tcBooktypecode, tnFullstkcode, tcDbfalias, tnIndexorder, tnDatasessionid, tcMainstring, tnAngleselection);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.CompanyForExchange_BooktypeCompleted != null)) {
                        // The handler receives the clsZipFile in the first results slot, or null
                        // after a failure.
                        this.CompanyForExchange_BooktypeCompleted(this, new CompanyForExchange_BooktypeCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }
        
        /// <remarks/>
        public void ClientNetRateDtlsAsync(string tcExchcode, string tcExchangeoperation, string tcBooktypecode, int tnProductcode, string tcClientcode, string tcInternalclientcode, string tcScripcode, System.DateTime tdTransactiondate, string tcBuyselltype, double tnMarketrate, double tnStrikeprice, string tcInstrumenttype, double tnQuantity, object userState = null) {
            // Sends thirteen values describing one trade line and reports a string reply through
            // ClientNetRateDtlsCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        // The in-process method is named getClientNetRate while the remote
                        // operation is ClientNetRateDtls. Both take the same thirteen arguments in
                        // the same order.
                        mResult = new BLL.BllManualTransEntryMTC(this.CurrentUserObj).getClientNetRate(tcExchcode, tcExchangeoperation, tcBooktypecode, tnProductcode, tcClientcode, tcInternalclientcode, tcScripcode, tdTransactiondate, tcBuyselltype, tnMarketrate, tnStrikeprice, tcInstrumenttype, tnQuantity);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // tnMarketrate, tnStrikeprice and tnQuantity are doubles and are passed
                        // through without rounding or checks.
                        mResult = client.ClientNetRateDtls(tcExchcode, tcExchangeoperation, tcBooktypecode, tnProductcode, tcClientcode, tcInternalclientcode, tcScripcode, tdTransactiondate, tcBuyselltype, tnMarketrate, tnStrikeprice, tcInstrumenttype, tnQuantity);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.ClientNetRateDtlsCompleted != null)) {
                        // The string reply, or null after a failure, is the only result value.
                        this.ClientNetRateDtlsCompleted(this, new ClientNetRateDtlsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void SaveManualTransEntryAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcManualEntryFile, string tcOperation, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, int tnConvertqtystring, string tcMembercode, bool tlClienttoclient, object userState = null) {
            // Sends a manual transaction entry to SaveManualTransEntry and reports its string
            // reply. The flow and the error handling match the other methods.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        // tcManualEntryFile and tcFilepath are forwarded as strings. Any reading
                        // or writing of files happens beyond this proxy.
                        mResult = new BLL.BllManualTransEntryMTC(this.CurrentUserObj).SaveManualTransEntry(tcExchangecode, tcBooktypecode, tnSettlement, tcManualEntryFile, tcOperation, tdTransactiondate, tcFilepath, tcBooktype, tnConvertqtystring, tcMembercode, tlClienttoclient);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The remote argument order mirrors the in-process call exactly, ending
                        // with the bool tlClienttoclient.
                        mResult = client.SaveManualTransEntry(tcExchangecode, tcBooktypecode, tnSettlement, tcManualEntryFile, tcOperation, tdTransactiondate, tcFilepath, tcBooktype, tnConvertqtystring, tcMembercode, tlClienttoclient);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.SaveManualTransEntryCompleted != null)) {
                        // A null string here may mean a failure or a null reply, so the exception
                        // must be checked first.
                        this.SaveManualTransEntryCompleted(this, new SaveManualTransEntryCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void getMTCClientListAsync(string tcMainstring, string tcOption, object userState = null) {
            // Looks up a client list from tcMainstring and tcOption and reports it as a
            // clsZipFile.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        // The in-process method is getClientList while the remote operation is
                        // getMTCClientList, so a search for one name will not find the other
                        // branch.
                        mResult = new BLL.BllManualTransEntryMTC(this.CurrentUserObj).getClientList(tcMainstring, tcOption);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // A new service client is created for each request, as in every remote
                        // branch of this class.
                        mResult = client.getMTCClientList(tcMainstring, tcOption);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getMTCClientListCompleted != null)) {
                        this.getMTCClientListCompleted(this, new getMTCClientListCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void getCheckLockStatusAsync(string tcFieldname, string tcExchange, string tcBooktypecode, int tnVallan, string tcDbfalias, System.DateTime tdFinancedate, bool tlFinance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                // mResult starts at 0. After a failure the handler still receives 0, which it
                // cannot tell apart from a genuine 0 reply without checking the exception.
                int mResult = 0;
                try {
                    if ((this.TwoTier == true)) {
                        // The seven inputs are forwarded in the same order on both paths, and the
                        // integer reply is boxed into the results array below.
                        mResult = new BLL.BllManualTransEntryMTC(this.CurrentUserObj).getCheckLockStatus(tcFieldname, tcExchange, tcBooktypecode, tnVallan, tcDbfalias, tdFinancedate, tlFinance);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getCheckLockStatus(tcFieldname, tcExchange, tcBooktypecode, tnVallan, tcDbfalias, tdFinancedate, tlFinance);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getCheckLockStatusCompleted != null)) {
                        // Boxing turns mResult into the first results element, so readers get an
                        // object that holds an int.
                        this.getCheckLockStatusCompleted(this, new getCheckLockStatusCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void AutoPayVoucherDetailsAsync(object userState = null) {
            // Fetches auto-pay voucher details along with a second string value, FinUptoDate, that
            // comes back through an out parameter.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // FinUptoDate starts empty and is filled through out on both paths. If the call
                // throws before setting it, it stays empty.
                string FinUptoDate = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        // A new bllAutoPayVoucher is built from CurrentUserObj for this call only.
                        mResult = new BLL.bllAutoPayVoucher(this.CurrentUserObj).AutoPayVoucherDetails(out FinUptoDate);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Here the remote signature has out FinUptoDate as its only argument, so
                        // the two paths match.
                        mResult = client.AutoPayVoucherDetails(out FinUptoDate);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.AutoPayVoucherDetailsCompleted != null)) {
                        // Results are packed as mResult then FinUptoDate. That order has to match
                        // the reads in AutoPayVoucherDetailsCompletedEventArgs.
                        this.AutoPayVoucherDetailsCompleted(this, new AutoPayVoucherDetailsCompletedEventArgs(new object[] {
                                        mResult,FinUptoDate}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void payautoAsync(System.DateTime tdVoucherdate, System.DateTime tdEffectivedate, System.DateTime tdLastdate, int tnDatasessionid, int tnIgnoreamount, string tcSeriescode, string tcBackend, int tnSeriescorrelate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, int tnSettleselect, int tnVoucherno, string tcCqddno, string tcClientcategory, string tcBankcode, int tnIncludefobal, string tcBranchFile, int tnClearbalance, int tnIncludemargin, int tnEntirebank, string tcClientbankcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashsettlementfilter, int tnEntireOperation, string tcOperationcode, int tnIgnoreAdhoc, int tnProducbreakup, int tnIgnoreNriclient, int tnNRILogic, object userState = null) {
            // Runs the auto-pay calculation with a long list of filters and narration lines, and
            // reports a clsZipFile plus two strings that come back through out parameters.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                // lcFirstex and lcSecondex start empty and are filled only through out arguments,
                // so a failure before they are set leaves them empty in the event.
                Model.clsZipFile mResult = null;string lcFirstex = string.Empty; string lcSecondex = string.Empty;
                try {
                    if (this.TwoTier == true) {
                        // In process, the two out strings sit after tnProducbreakup and before
                        // tnIgnoreNriclient and tnNRILogic.
                        mResult = new BLL.bllAutoPayVoucher(this.CurrentUserObj).payauto(tdVoucherdate, tdEffectivedate, tdLastdate, tnDatasessionid, tnIgnoreamount, tcSeriescode, tcBackend, tnSeriescorrelate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tnSettleselect, tnVoucherno, tcCqddno, tcClientcategory, tcBankcode, tnIncludefobal, tcBranchFile, tnClearbalance, tnIncludemargin, tnEntirebank, tcClientbankcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashsettlementfilter, tnEntireOperation, tcOperationcode, tnIgnoreAdhoc, tnProducbreakup, out lcFirstex, out lcSecondex, tnIgnoreNriclient, tnNRILogic);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The remote signature lists both out strings first, then the same inputs
                        // in the same order. This is why the two calls cannot be edited as one.
                        mResult = client.payauto(out lcFirstex, out lcSecondex, tdVoucherdate, tdEffectivedate, tdLastdate, tnDatasessionid, tnIgnoreamount, tcSeriescode, tcBackend, tnSeriescorrelate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tnSettleselect, tnVoucherno, tcCqddno, tcClientcategory, tcBankcode, tnIncludefobal, tcBranchFile, tnClearbalance, tnIncludemargin, tnEntirebank, tcClientbankcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashsettlementfilter, tnEntireOperation, tcOperationcode, tnIgnoreAdhoc, tnProducbreakup, tnIgnoreNriclient, tnNRILogic);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.payautoCompleted != null)) {
                        // Results are packed as mResult, lcFirstex, lcSecondex, and the event args
                        // read these positions.
                        this.payautoCompleted(this, new payautoCompletedEventArgs(new object[] {
                                        mResult, lcFirstex, lcSecondex}, _Exception, false, userState));
                    }
                }));
            }));
        }

        /// <remarks/>
        public void payautoSaveAsync(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string tcXmlFile, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, bool tlAutoBankpickup, int tnRtgsgeneratechequeno, string tcCliTransferfile, int tnProducbreakup, int tnPaymentpurpose, object userState = null) {
            // Saves auto-pay vouchers built from tcXmlFile and the series, narration and bank
            // settings, and reports the outcome through payautoSaveCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;string ResultVal = string.Empty;
                try {
                    if (this.TwoTier == true) {
                        // The in-process and remote calls take the same arguments in the same
                        // order and return a clsZipFile.
                        mResult = new BLL.bllAutoPayVoucher(this.CurrentUserObj).payautoSave(tdVoucherdate, tdStartdate, tcXmlFile, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tlAutoBankpickup, tnRtgsgeneratechequeno, tcCliTransferfile, tnProducbreakup, tnPaymentpurpose);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.payautoSave(tdVoucherdate, tdStartdate, tcXmlFile, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tlAutoBankpickup, tnRtgsgeneratechequeno, tcCliTransferfile, tnProducbreakup, tnPaymentpurpose);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.payautoSaveCompleted != null)) {
                        // The results array has two slots, mResult then ResultVal, so
                        // payautoSaveCompletedEventArgs sees the same shape as the other two-value
                        // results.
                        this.payautoSaveCompleted(this, new payautoSaveCompletedEventArgs(new object[] {
                                        mResult, ResultVal}, _Exception, false, userState));
                    }
                }));
            }));
        }
    }
}
