namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        
        /// <summary>
        /// Starts the dividend allocation journal export and returns at once. The return type is
        /// void, so the caller gets no result, no completion signal and no error from this call.
        /// The StartNew task is not kept, so the request cannot be awaited or cancelled. Even the
        /// Begin call runs later on a thread-pool thread. All twenty-one arguments are captured by
        /// the delegate and are read only when that thread runs.
        /// </summary>
        public void ExportJVfordivallocationAsync(string tcXmlfilename, string tcScripcode, string tcScripname, string tcJvnumber, int tnUseseries, string tcDebitaccode, string tcExchCode, string tcNarraion1, string tcNarraion2, string tcNarraion3, string tcNarraion4, string tcSeriscode, string tcSeriestag, System.DateTime tdUpdatedt, System.DateTime tdJvDate, int tnMarkDebitqty, double tnRatepershare, bool tbBeneficiarydiv, bool lbScripimport, string tcTdsaccount, double tnTdsrate, object userState = null) {
            // The Begin call is moved onto the thread pool so the calling thread (often a UI
            // thread) does not block while the channel opens and the request is sent. As a result,
            // calls made one after another from this client are not guaranteed to reach the
            // channel in the order they were made.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                // WCF runs this callback when the reply arrives or the exchange ends. The End call
                // must run to complete the asynchronous pattern and release the IAsyncResult, even
                // though its return value is dropped.
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    // Whatever EndExportJVfordivallocation returns is discarded. If the caller
                    // needs the export result, it has to come from another path.
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndExportJVfordivallocation(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Returning true for every inner exception marks them all handled, so
                        // Handle never rethrows. Only AggregateException is caught here. Any other
                        // exception type thrown by End leaves the callback unhandled.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginExportJVfordivallocation(tcXmlfilename, tcScripcode, tcScripname, tcJvnumber, tnUseseries, tcDebitaccode, tcExchCode, tcNarraion1, tcNarraion2, tcNarraion3, tcNarraion4, tcSeriscode, tcSeriestag, tdUpdatedt, tdJvDate, tnMarkDebitqty, tnRatepershare, tbBeneficiarydiv, lbScripimport, tcTdsaccount, tnTdsrate, callback, userState);
            }));
        }
        
        /// <summary>
        /// Requests the last number for series tcSeriescode. The value the service returns is read
        /// by End and then dropped, so callers of this method never see it.
        /// </summary>
        public void GetLastseriesnoAsync(string tcSeriescode, object userState = null) {
            // Same background start as the other wrappers. This method returns before the request
            // has even been sent.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetLastseriesno(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // All inner exceptions are swallowed. An AggregateException from the
                        // last-series lookup leaves no trace for the caller.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetLastseriesno(tcSeriescode, callback, userState);
            }));
        }
        
        /// <summary>
        /// tcScripxmlfile defaults to an empty string rather than null. Callers that omit it send
        /// "" to the service. tdTransactiondt and tdEnddate are passed through as given, with no
        /// check that one comes before the other.
        /// </summary>
        public void getDivPoolAllocAsync(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile = "", object userState = null) {
            // Arguments are read when the pool thread runs, not when this method is called.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetDivPoolAlloc(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, as in every wrapper in this class.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetDivPoolAlloc(tcScripcode, tdTransactiondt, tnRatepershare, tdEnddate, tcScripxmlfile, callback, userState);
            }));
        }
        
        /// <summary>
        /// Requests the lock state for tdJvdate. The answer is discarded in the callback, so this
        /// call cannot tell the caller whether that date is locked.
        /// </summary>
        public void getLockstateAsync(System.DateTime tdJvdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetLockstate(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // A failed lock-state call is indistinguishable from a successful one to
                        // the caller.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetLockstate(tdJvdate, callback, userState);
            }));
        }
        
        /// <summary>
        /// Wraps the service operation whose own name ends in Async, so the Begin and End names
        /// here end in "Async" too. tnAngleselection and both strings go across unchanged.
        /// </summary>
        public void getcompaylistAsync(int tnAngleselection, System.DateTime tdTransaction, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetcompaylistAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetcompaylistAsync(tnAngleselection, tdTransaction, tcMainstring, tcSubstring, callback, userState);
            }));
        }
        
        /// <summary>
        /// Sends a JV number range (tcStartJvnumber to tcEndJvnumber) with four narration lines for
        /// reversal. No check is made here that the start and end are in order or that the strings
        /// are non-null.
        /// </summary>
        public void GetJvForReversalFinanceAsync(string tcStartJvnumber, string tcEndJvnumber, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetJvForReversalFinanceAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetJvForReversalFinanceAsync(tcStartJvnumber, tcEndJvnumber, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, callback, userState);
            }));
        }
        
        /// <summary>
        /// Only the transaction date and tcOption are sent. Everything else is decided by the
        /// service.
        /// </summary>
        public void POAPayinDetailsAsync(System.DateTime TranDate, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndPOAPayinDetailsAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginPOAPayinDetailsAsync(TranDate, tcOption, callback, userState);
            }));
        }
        
        /// <summary>
        /// This is the widest request in the class, with forty-six arguments passed strictly by
        /// position to BeginpoatomarketinstructionAsync. Many neighbouring parameters share a type
        /// (int flags, DateTime pairs), so swapping two of them still compiles and silently sends
        /// the wrong value. Keep the order here identical to the service contract.
        /// </summary>
        public void poatomarketinstructionAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorenbfcfirm, string tcNbfcFirmnumber, int tnOnlylasclient, int tnSpicepoa, int tnCheckholding, int multiDP, string tcResponseFile, int tnPoainNbfc, string tcSecuritiesFirmnumber, string OptionName, int tnOfferforbuy, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcOperation, int tnIgnoreSpanclient, System.DateTime tdTransactiondate, string tcScripfilter, string tcPoadpid, string tcPoadpcode, int tnOnlyFinance, System.DateTime tdFinancedate, int tnUseallPoaid, string tcEarlyPayinsettlement, int tnNonpoastocks, int tnUsedeemedpayin, int tnUseonlyunpledge, int tnChecksegment, int tnMarketHoursPayin, int tnOtprejectedrecords, System.DateTime tdOtpdate, object userState = null) {
            // All forty-six values are captured by the closure and evaluated only when the pool
            // thread starts.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndpoatomarketinstructionAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginpoatomarketinstructionAsync(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnTimeselection, tdStartdate, tdEnddate, tnIgnorenbfcfirm, tcNbfcFirmnumber, tnOnlylasclient, tnSpicepoa, tnCheckholding, multiDP, tcResponseFile, tnPoainNbfc, tcSecuritiesFirmnumber, OptionName, tnOfferforbuy, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcOperation, tnIgnoreSpanclient, tdTransactiondate, tcScripfilter, tcPoadpid, tcPoadpcode, tnOnlyFinance, tdFinancedate, tnUseallPoaid, tcEarlyPayinsettlement, tnNonpoastocks, tnUsedeemedpayin, tnUseonlyunpledge, tnChecksegment, tnMarketHoursPayin, tnOtprejectedrecords, tdOtpdate, callback, userState);
            }));
        }
        
        /// <summary>
        /// Positional pass-through of thirty-nine arguments. tnChequeno is a long while its int
        /// neighbours are not, so it must stay a long to match the Begin signature.
        /// </summary>
        public void poaExportAsync(int tnDatasessionid, string tcCertificateSubject, string tcDpid, long tnChequeno, int tnLasclients, string tcBackend, int tnHoldingbalance, string tcPoaFile, System.DateTime tdExecutiondate, int tnSpicePoa, string tcFilepath, int tnMultidp, int tnDirectexport, int tnNsdledpm, int tnSettlementPocket, string tcTransferto, string tcDepository, int tnPrefixformat, int tnReasoncode, string tcReasondesc, int tnPhysicaltransfer, string tcPoadpid, string tcPoadpcode, string tcPrefix, int tnBatchnumber, int tnOfferforbuy, int tnDireExpLDDp, System.DateTime tdPoadate, string tcOption, int tnEasiformat, int tnNonpoastocks, int tnTransnetformat, int tnEdisnsdlearlypayin, int tnDirectAPI, int tnMarketHoursPayin, string tcExchangeOperation, string tcDdpiPoaid, string tcDdpiPoacode, int tnUccCompulsory, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndpoaExportAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginpoaExportAsync(tnDatasessionid, tcCertificateSubject, tcDpid, tnChequeno, tnLasclients, tcBackend, tnHoldingbalance, tcPoaFile, tdExecutiondate, tnSpicePoa, tcFilepath, tnMultidp, tnDirectexport, tnNsdledpm, tnSettlementPocket, tcTransferto, tcDepository, tnPrefixformat, tnReasoncode, tcReasondesc, tnPhysicaltransfer, tcPoadpid, tcPoadpcode, tcPrefix, tnBatchnumber, tnOfferforbuy, tnDireExpLDDp, tdPoadate, tcOption, tnEasiformat, tnNonpoastocks, tnTransnetformat, tnEdisnsdlearlypayin, tnDirectAPI, tnMarketHoursPayin, tcExchangeOperation, tcDdpiPoaid, tcDdpiPoacode, tnUccCompulsory, callback, userState);
            }));
        }
        
        /// <summary>
        /// tcPoaxmlfile is a file name string. The file itself is not read or checked on this side.
        /// </summary>
        public void setPoastkupdateAsync(string tcPoaxmlfile, System.DateTime tdPoadate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndsetPoastkupdateAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginsetPoastkupdateAsync(tcPoaxmlfile, tdPoadate, callback, userState);
            }));
        }
        
        /// <summary>
        /// Takes no request data beyond userState. The master details it fetches are discarded in
        /// the callback.
        /// </summary>
        public void getMasterDtlsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetMasterDtlsAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetMasterDtlsAsync(callback, userState);
            }));
        }
        
        /// <summary>
        /// tnDatasessionid and tnAngleselection are forwarded untouched. This client holds no
        /// session state of its own.
        /// </summary>
        public void CompanyForExchange_BooktypeAsync(string tcExchangecode, string tcBooktypecode, int tnFullstkcode, string tcDbfalias, int tnIndexorder, int tnDatasessionid, string tcMainstring, int tnAngleselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndCompanyForExchange_BooktypeAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginCompanyForExchange_BooktypeAsync(tcExchangecode, tcBooktypecode, tnFullstkcode, tcDbfalias, tnIndexorder, tnDatasessionid, tcMainstring, tnAngleselection, callback, userState);
            }));
        }
        
        /// <summary>
        /// Rates and quantity are sent as double, so fractional quantities pass through without
        /// rounding on this side.
        /// </summary>
        public void ClientNetRateDtlsAsync(string tcExchcode, string tcExchangeoperation, string tcBooktypecode, int tnProductcode, string tcClientcode, string tcInternalclientcode, string tcScripcode, System.DateTime tdTransactiondate, string tcBuyselltype, double tnMarketrate, double tnStrikeprice, string tcInstrumenttype, double tnQuantity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndClientNetRateDtlsAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginClientNetRateDtlsAsync(tcExchcode, tcExchangeoperation, tcBooktypecode, tnProductcode, tcClientcode, tcInternalclientcode, tcScripcode, tdTransactiondate, tcBuyselltype, tnMarketrate, tnStrikeprice, tcInstrumenttype, tnQuantity, callback, userState);
            }));
        }
        
        /// <summary>
        /// tlClienttoclient is the only bool in this request. The other switches are strings or
        /// ints, so argument order matters more than type here.
        /// </summary>
        public void SaveManualTransEntryAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcManualEntryFile, string tcOperation, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, int tnConvertqtystring, string tcMembercode, bool tlClienttoclient, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndSaveManualTransEntryAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginSaveManualTransEntryAsync(tcExchangecode, tcBooktypecode, tnSettlement, tcManualEntryFile, tcOperation, tdTransactiondate, tcFilepath, tcBooktype, tnConvertqtystring, tcMembercode, tlClienttoclient, callback, userState);
            }));
        }
        
        /// <summary>
        /// Two strings only, forwarded as given. The resulting client list is dropped in the
        /// callback.
        /// </summary>
        public void getMTCClientListAsync(string tcMainstring, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetMTCClientListAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetMTCClientListAsync(tcMainstring, tcOption, callback, userState);
            }));
        }
        
        /// <summary>
        /// tlFinance and tdFinancedate travel together. Both are always sent, whatever the flag's
        /// value.
        /// </summary>
        public void getCheckLockStatusAsync(string tcFieldname, string tcExchange, string tcBooktypecode, int tnVallan, string tcDbfalias, System.DateTime tdFinancedate, bool tlFinance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetCheckLockStatusAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetCheckLockStatusAsync(tcFieldname, tcExchange, tcBooktypecode, tnVallan, tcDbfalias, tdFinancedate, tlFinance, callback, userState);
            }));
        }
        
        /// <summary>
        /// Like getMasterDtlsAsync, this sends no data and keeps no reply.
        /// </summary>
        public void AutoPayVoucherDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndAutoPayVoucherDetailsAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginAutoPayVoucherDetailsAsync(callback, userState);
            }));
        }
        
        /// <summary>
        /// Thirty-four positional arguments. The three leading DateTimes (voucher, effective, last)
        /// have the same type, so their order is enforced only by position.
        /// </summary>
        public void payautoAsync(System.DateTime tdVoucherdate, System.DateTime tdEffectivedate, System.DateTime tdLastdate, int tnDatasessionid, int tnIgnoreamount, string tcSeriescode, string tcBackend, int tnSeriescorrelate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, int tnSettleselect, int tnVoucherno, string tcCqddno, string tcClientcategory, string tcBankcode, int tnIncludefobal, string tcBranchFile, int tnClearbalance, int tnIncludemargin, int tnEntirebank, string tcClientbankcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashsettlementfilter, int tnEntireOperation, string tcOperationcode, int tnIgnoreAdhoc, int tnProducbreakup, int tnIgnoreNriclient, int tnNRILogic, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndpayautoAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginpayautoAsync(tdVoucherdate, tdEffectivedate, tdLastdate, tnDatasessionid, tnIgnoreamount, tcSeriescode, tcBackend, tnSeriescorrelate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tnSettleselect, tnVoucherno, tcCqddno, tcClientcategory, tcBankcode, tnIncludefobal, tcBranchFile, tnClearbalance, tnIncludemargin, tnEntirebank, tcClientbankcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashsettlementfilter, tnEntireOperation, tcOperationcode, tnIgnoreAdhoc, tnProducbreakup, tnIgnoreNriclient, tnNRILogic, callback, userState);
            }));
        }
        
        /// <summary>
        /// tnCqddno is an int here, while payautoAsync sends tcCqddno as a string. Each must match
        /// its own Begin signature.
        /// </summary>
        public void payautoSaveAsync(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string tcXmlFile, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, bool tlAutoBankpickup, int tnRtgsgeneratechequeno, string tcCliTransferfile, int tnProducbreakup, int tnPaymentpurpose, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndpayautoSaveAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginpayautoSaveAsync(tdVoucherdate, tdStartdate, tcXmlFile, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tlAutoBankpickup, tnRtgsgeneratechequeno, tcCliTransferfile, tnProducbreakup, tnPaymentpurpose, callback, userState);
            }));
        }
        
        /// <summary>
        /// Twenty-eight positional arguments. tnStartratio and tnEndratio are ints passed as a
        /// pair, and no ratio check is made here, including for zero.
        /// </summary>
        public void getExportBonusallocAsync(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, System.DateTime tdTransactiondate, System.DateTime tdDematdate, string tcNewScripcode, string tcNewScripname, string tcNewIsincode, string strOption, double tnBonusRate, bool tblAllocatebyqty, bool tlPOAstock, bool tlOnlyPOA, string tcPOABooktypecode, System.DateTime tdEntrydate, int tnStartratio, int tnEndratio, int tnAvoidfraction, int tnOpenSettlement, System.DateTime tdPOADate, int tnFundedstock, string tcFundedstockExch, string tcFundedstockBooktype, int tnFundedstockVallan, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetExportBonusallocAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetExportBonusallocAsync(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode, tdTransactiondate, tdDematdate, tcNewScripcode, tcNewScripname, tcNewIsincode, strOption, tnBonusRate, tblAllocatebyqty, tlPOAstock, tlOnlyPOA, tcPOABooktypecode, tdEntrydate, tnStartratio, tnEndratio, tnAvoidfraction, tnOpenSettlement, tdPOADate, tnFundedstock, tcFundedstockExch, tcFundedstockBooktype, tnFundedstockVallan, callback, userState);
            }));
        }
        
        /// <summary>
        /// mList and mScriplist are captured by reference, not copied. If the caller changes either
        /// list after this method returns but before the pool thread calls Begin, the changed
        /// contents are what gets sent. Null lists are forwarded without a check.
        /// </summary>
        public void getdetforBonusallocAsync(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcExchange, string tcBooktypecode, int tnSettlement, string tcscripcode, int tnStartratio, int tnEndration, System.DateTime tdUptodt, int tnAvoidfraction, string strOption, bool tlAllocatebyqty, bool tlPoastock, int tnPoolaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, System.Collections.Generic.List<Model.ScripDataSC> mScriplist, bool tbOnlyPOA, int tnAngleselection, bool tlOnlyPool, object userState = null) {
            // This is the point where those list references are finally read.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetdetforBonusallocAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetdetforBonusallocAsync(mList, tcExchange, tcBooktypecode, tnSettlement, tcscripcode, tnStartratio, tnEndration, tdUptodt, tnAvoidfraction, strOption, tlAllocatebyqty, tlPoastock, tnPoolaccount, tdStartdate, tdEnddate, mScriplist, tbOnlyPOA, tnAngleselection, tlOnlyPool, callback, userState);
            }));
        }
        
        /// <summary>
        /// Forwards a file name, scrip and date range end (tdUptodt). Nothing is validated locally.
        /// </summary>
        public void getLiquidbeesAsync(string tcXmlfilename, string tcExchange, string tcBooktypecode, int tnSettlement, string tcScripcode, System.DateTime tdUptodt, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetLiquidbeesAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetLiquidbeesAsync(tcXmlfilename, tcExchange, tcBooktypecode, tnSettlement, tcScripcode, tdUptodt, callback, userState);
            }));
        }
        
        /// <summary>
        /// Parameter layout matches the first seven arguments of getExportBonusallocAsync, but this
        /// goes to a separate service operation.
        /// </summary>
        public void saveliquidbeesallocAsync(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndsaveliquidbeesallocAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginsaveliquidbeesallocAsync(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode, callback, userState);
            }));
        }
        
        /// <summary>
        /// The ISIN, client and scrip codes are forwarded as given. The result of the check is
        /// discarded, so this call cannot report whether the ISIN matched.
        /// </summary>
        public void checkisinAsync(string tcisincode, string tcClientcode, string tcScripcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndcheckisinAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegincheckisinAsync(tcisincode, tcClientcode, tcScripcode, callback, userState);
            }));
        }
        
        /// <summary>
        /// Takes no request data. The master data for bonus allocation is fetched and dropped.
        /// </summary>
        public void getMasterdetforBonusallocAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetMasterdetforBonusallocAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetMasterdetforBonusallocAsync(callback, userState);
            }));
        }
        
        /// <summary>
        /// ClientCode is forwarded unchanged. A null or empty code reaches the service as is.
        /// </summary>
        public void GetBankAccountAsync(string ClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetBankAccountAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetBankAccountAsync(ClientCode, callback, userState);
            }));
        }
        
        /// <summary>
        /// NoofRec is a string, not a number, and is sent as text. fromdate and todate are not
        /// compared here.
        /// </summary>
        public void GetReceiptRequestAsync(System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetReceiptRequestAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetReceiptRequestAsync(fromdate, todate, tcReceiptstatus, OptionType, NoofRec, tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID, callback, userState);
            }));
        }
        
        /// <summary>
        /// token is passed through as an int and has no meaning on this side.
        /// </summary>
        public void GetClientReceiptRequestDetailsAsync(string ClientCode, int token, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetClientReceiptRequestDetailsAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetClientReceiptRequestDetailsAsync(ClientCode, token, callback, userState);
            }));
        }
        
        /// <summary>
        /// From, To and a status string form the whole request.
        /// </summary>
        public void GetReceiptRequestInitialDataAsync(System.DateTime From, System.DateTime To, string tcReceiptstatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetReceiptRequestInitialDataAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetReceiptRequestInitialDataAsync(From, To, tcReceiptstatus, callback, userState);
            }));
        }
        
        /// <summary>
        /// Only a file name is sent. The file contents are not read by this client.
        /// </summary>
        public void SetReceiptRequestAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndSetReceiptRequestAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginSetReceiptRequestAsync(FileName, callback, userState);
            }));
        }
        
        /// <summary>
        /// _RecReq is captured by reference, so changes the caller makes to that list before Begin
        /// runs on the pool thread are included in the update. StatusCond and StatusUpdate are
        /// forwarded as plain strings.
        /// </summary>
        public void BulkUpdateAsync(string StatusCond, string StatusUpdate, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, System.Collections.Generic.List<Model.ReceiptRequestEntity> _RecReq, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndBulkUpdateAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above. The caller learns nothing about whether
                        // the bulk update succeeded.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginBulkUpdateAsync(StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq, callback, userState);
            }));
        }
    }
}
