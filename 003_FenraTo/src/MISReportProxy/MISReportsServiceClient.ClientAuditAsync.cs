/*
 * Runs MIS report and audit queries off the UI thread and reports each result back through a
 * matching Completed event. Each XxxAsync method starts a new thread. That thread either calls the
 * remote MISReportsService through a client from ServiceFactory, or, when TwoTier is true, calls a
 * BLL class in-process that is built with CurrentUserObj. Every path yields a Model.clsZipFile or
 * an exception. The outcome is then posted to the WPF dispatcher, so the event handlers run on the
 * UI thread. No method returns a value or blocks the caller.
 */
namespace FenraTo.MISReportProxy {
    using System.Windows;
    using System.Xml.Serialization;
    using System;
    using System.ServiceModel;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Queues the client-details query and returns at once; the result arrives only through
        /// getClientDetailsCompleted. The two-tier path uses bllInspOfBooks rather than the audit
        /// classes used by most methods below. FromDate, ToDate and OptionName are forwarded
        /// untouched, so any range or option checking happens in the service or BLL. userState is
        /// passed back unchanged in the event args, which lets a caller tell apart several calls
        /// that are in flight at once.
        /// </summary>
        public void getClientDetailsAsync(System.DateTime FromDate, System.DateTime ToDate, string OptionName, object userState = null) {
            // A plain Thread is used, not the thread pool or WCF's own async pattern. It is a
            // foreground thread, so a slow query keeps the process alive until the call returns or
            // throws.
            new System.Threading.Thread(delegate() {
                // Both locals start as null so that exactly one outcome is reported. On success
                // mResult holds the data and _Exception stays null. On failure mResult stays null
                // and _Exception holds the error.
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    // TwoTier is read on the worker thread when it runs, not when the Async method
                    // is called. A change made between the two moments decides which path is
                    // taken.
                    if (TwoTier == false)
                    {
                        // A fresh service client is created for every call and is used only by
                        // this thread, so concurrent calls never share one client.
                        MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                        // This is a synchronous call on the worker thread. Its latency and any
                        // timeout fall on this thread and never on the UI thread.
                        mResult = MISReportsClient.getClientDetails(FromDate, ToDate, OptionName);
                    }
                    else
                        mResult = new BLL.bllInspOfBooks(this.CurrentUserObj).getClientDetails(FromDate, ToDate, OptionName);
                }
                catch (Exception ex)
                {
                    // Every exception is caught here, including failures from ServiceFactory or
                    // the BLL constructor. None escapes the thread, which would otherwise end the
                    // process. Instead the error is handed to the Completed handler.
                    _Exception = ex;
                }
                // BeginInvoke posts the callback and returns without waiting, so this thread ends
                // right after queuing it. The handler then runs on the UI thread and can touch
                // controls directly.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The null check runs on the UI thread when the callback executes. A handler
                    // attached after the Async call, but before the dispatcher runs the callback,
                    // still receives the result. If no handler is attached, the result is dropped
                    // silently.
                    if (this.getClientDetailsCompleted != null)
                        this.getClientDetailsCompleted(this, new getClientDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }).Start();
        }
        
        /// <summary>
        /// Same threading and dispatch pattern as getClientDetailsAsync. The closure captures the
        /// reference to param, and the thread reads it later. Changing the object's fields after
        /// this call but before the thread uses them can change what is queried.
        /// </summary>
        public void getAuditClBrokAsync(Model.AuditClBrokerageparam param, object userState = null) {
            // Each Async method starts its own thread. Calling two of them, or one of them twice,
            // runs the queries in parallel, and their Completed events fire in whatever order the
            // threads finish.
            new System.Threading.Thread(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    // Two-tier mode goes to bllAuditClientBrokerage, which is also the class used
                    // by getusernameAsync.
                    if (TwoTier == false)
                    {
                        MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                        mResult = MISReportsClient.getAuditClBrok(param);
                    }
                    else
                        mResult = new BLL.bllAuditClientBrokerage(this.CurrentUserObj).getAuditClBrok(param);
                }
                catch (Exception ex)
                {
                    // If the service call throws, the handler gets mResult as null together with
                    // this exception. Handlers should check the error before reading the result.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getAuditClBrokCompleted != null)
                        this.getAuditClBrokCompleted(this, new getAuditClBrokCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }).Start();
        }
        
        /// <summary>
        /// Takes no query input besides userState. In two-tier mode the BLL object is still built
        /// with CurrentUserObj, so the result depends on the current user object at the time the
        /// thread runs.
        /// </summary>
        public void getusernameAsync(object userState = null) {
            new System.Threading.Thread(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier == false)
                    {
                        MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                        // The result type is the same Model.clsZipFile used by every other method
                        // here. The service returns even this value in that container.
                        mResult = MISReportsClient.getusername();
                    }
                    else
                        mResult = new BLL.bllAuditClientBrokerage(this.CurrentUserObj).getusername();
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getusernameCompleted != null)
                        this.getusernameCompleted(this, new getusernameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }).Start();
        }
        
        /// <summary>
        /// Forwards param to getTransBillDataCheckDetails on either path, with
        /// bllTransBillDataCheck used in two-tier mode. The Completed event carries a one-element
        /// result array, matching the other methods.
        /// </summary>
        public void getTransBillDataCheckDetailsAsync(Model.modTrnasBillDataCheckparam param, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getTransBillDataCheckDetails(param);
                }
                else
                    mResult = new BLL.bllTransBillDataCheck(this.CurrentUserObj).getTransBillDataCheckDetails(param);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The event args are built with the fixed false argument. No method here supports
                // cancellation, so every completion is reported with that value.
                if (this.getTransBillDataCheckDetailsCompleted != null)
                    this.getTransBillDataCheckDetailsCompleted(this, new getTransBillDataCheckDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Forwards the brokerage slab parameter object to getclientbrokslabdtl, with
        /// BLLClientBrokerageSlabDetail used in two-tier mode. As with getAuditClBrokAsync, the
        /// parameter is read by reference on the worker thread.
        /// </summary>
        public void getclientbrokslabdtlAsync(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getclientbrokslabdtl(mClientBrokerageParam);
                }
                else
                    mResult = new BLL.BLLClientBrokerageSlabDetail(this.CurrentUserObj).getclientbrokslabdtl(mClientBrokerageParam);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getclientbrokslabdtlCompleted != null)
                    this.getclientbrokslabdtlCompleted(this, new getclientbrokslabdtlCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Remote and in-process names differ here. The service method is getAuditOffOrderEntry,
        /// but two-tier mode calls getAuditOffOrderDtls on bllAuditAcGeneralDtls. The argument
        /// order is the same on both paths: start date, end date, account code, then
        /// tnIgnoreacctopname.
        /// </summary>
        public void getAuditOffOrderEntryAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditOffOrderEntry(tdAuditstartdate, tdAuditenddate, tcAccountcode, tnIgnoreacctopname);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditOffOrderDtls(tdAuditstartdate, tdAuditenddate, tcAccountcode, tnIgnoreacctopname);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditOffOrderEntryCompleted != null)
                    this.getAuditOffOrderEntryCompleted(this, new getAuditOffOrderEntryCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Queries the client master audit for a date range. tnAcctorOperator comes before
        /// tcAccountcode here, the same order as in the segment, certificate, front-end-limit and
        /// DP-account methods below. When editing a call, keep that order, since a swap of the two
        /// int arguments would not be caught by the compiler.
        /// </summary>
        public void getAuditClientMasterAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditClientMaster(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditClientMaster(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditClientMasterCompleted != null)
                    this.getAuditClientMasterCompleted(this, new getAuditClientMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Unlike most audit methods here, this one takes no date range, only a selection number
        /// and a filter string. In two-tier mode it maps to getAuditClientList rather than a method
        /// of the same name.
        /// </summary>
        public void getAuditClientDtlsAsync(int tnAngleselection, string tcFilter, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditClientDtls(tnAngleselection, tcFilter);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditClientList(tnAngleselection, tcFilter);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The handler runs on the UI thread while the worker thread has already finished.
                // Any follow-up call made from the handler starts another new thread.
                if (this.getAuditClientDtlsCompleted != null)
                    this.getAuditClientDtlsCompleted(this, new getAuditClientDtlsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// The service method is getAuditSegActiveDtls, while the two-tier path calls
        /// getAuditSegActiveMaster with the same five arguments in the same order.
        /// </summary>
        public void getAuditSegActiveDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditSegActiveDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditSegActiveMaster(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditSegActiveDtlsCompleted != null)
                    this.getAuditSegActiveDtlsCompleted(this, new getAuditSegActiveDtlsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Same five-argument shape as getAuditClientMasterAsync. Both paths use the name
        /// getAuditPhyCertificate, and the two-tier path goes to bllAuditAcGeneralDtls.
        /// </summary>
        public void getAuditPhyCertificateAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditPhyCertificate(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditPhyCertificate(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditPhyCertificateCompleted != null)
                    this.getAuditPhyCertificateCompleted(this, new getAuditPhyCertificateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Takes tnOperator instead of tnAcctorOperator and has no tnIgnoreacctopname, so its four
        /// data arguments do not match the five-argument audit methods around it.
        /// </summary>
        public void getAuditFirmBehaviourAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditFirmBehaviour(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountcode);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditFirmBehaviour(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountcode);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditFirmBehaviourCompleted != null)
                    this.getAuditFirmBehaviourCompleted(this, new getAuditFirmBehaviourCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Same shape and mapping as getAuditPhyCertificateAsync, with both paths using
        /// getAuditFrontEndLimit.
        /// </summary>
        public void getAuditFrontEndLimitAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditFrontEndLimit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditFrontEndLimit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditFrontEndLimitCompleted != null)
                    this.getAuditFrontEndLimitCompleted(this, new getAuditFrontEndLimitCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Ten positional arguments are forwarded in the same order to both paths: two dates, the
        /// operator flag and code, the voucher flag and its From/To range, the voucher-date and
        /// sorting numbers, and tcOperation. Several neighbours share a type, such as the string
        /// pair tcVoucherFrom/tcVoucherTo. A change to this signature must be mirrored in both
        /// calls, or values silently shift.
        /// </summary>
        public void getAuditJournalAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcOperatorCode, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, int tnVoucherDate, int tnSortingFilter, string tcOperation, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditJournal(tdAuditstartdate, tdAuditenddate, tnOperator, tcOperatorCode, tnVoucher, tcVoucherFrom, tcVoucherTo, tnVoucherDate, tnSortingFilter, tcOperation);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditJournal(tdAuditstartdate, tdAuditenddate, tnOperator, tcOperatorCode, tnVoucher, tcVoucherFrom, tcVoucherTo, tnVoucherDate, tnSortingFilter, tcOperation);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditJournalCompleted != null)
                    this.getAuditJournalCompleted(this, new getAuditJournalCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Same five-argument shape as the client master query. Both paths call
        /// getAuditClientDpAccounts, the two-tier one on bllAuditAcGeneralDtls.
        /// </summary>
        public void getAuditClientDpAccountsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditClientDpAccounts(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditClientDpAccounts(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditClientDpAccountsCompleted != null)
                    this.getAuditClientDpAccountsCompleted(this, new getAuditClientDpAccountsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// The argument order here is tnOperator, tcAccountFilter, tnIgnoreacctopname, then
        /// tnAcctorOperator. This differs from the five-argument audit methods, where
        /// tnAcctorOperator comes first. Both calls below follow this method's own order.
        /// </summary>
        public void getAuditCashBankAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, string tcOperation, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditCashBank(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tnVoucher, tcVoucherFrom, tcVoucherTo, tcOperation);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditCashBank(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tnVoucher, tcVoucherFrom, tcVoucherTo, tcOperation);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditCashBankCompleted != null)
                    this.getAuditCashBankCompleted(this, new getAuditCashBankCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Takes a single transaction date. In two-tier mode it goes to bllAntiMoneyLaundering
        /// rather than the general audit class.
        /// </summary>
        public void getAntiMoneyLaunderingAsync(System.DateTime tdTransactionDate, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAntiMoneyLaundering(tdTransactionDate);
                }
                else
                    mResult = new BLL.bllAntiMoneyLaundering(this.CurrentUserObj).getAntiMoneyLaundering(tdTransactionDate);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAntiMoneyLaunderingCompleted != null)
                    this.getAntiMoneyLaunderingCompleted(this, new getAntiMoneyLaunderingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Needs only the date range. No operator or account filter is passed on either path.
        /// </summary>
        public void getAuditUserModificationAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditUserModification(tdAuditstartdate, tdAuditenddate);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditUserModification(tdAuditstartdate, tdAuditenddate);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditUserModificationCompleted != null)
                    this.getAuditUserModificationCompleted(this, new getAuditUserModificationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Adds a single operator string to the date range. It is forwarded as given, so an empty
        /// or null value reaches the service or BLL unchanged.
        /// </summary>
        public void getAuditUserLogonAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcOperator, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditUserLogon(tdAuditstartdate, tdAuditenddate, tcOperator);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditUserLogon(tdAuditstartdate, tdAuditenddate, tcOperator);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditUserLogonCompleted != null)
                    this.getAuditUserLogonCompleted(this, new getAuditUserLogonCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
        
        /// <summary>
        /// Shares its first six arguments, in order, with getAuditCashBankAsync, then takes three
        /// string filters and tcOperation. As with the other wide signatures, both path calls must
        /// keep the parameter order in step with this method.
        /// </summary>
        public void getAuditDematAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, string tcExchangefilter, string tcBooktypefilter, string tcSettlementfilter, string tcOperation, object userState = null) {
            new System.Threading.Thread(delegate() {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier == false)
                {
                    MISReportsService MISReportsClient = ServiceFactory.CreateMISReportsClient();
                    mResult = MISReportsClient.getAuditDemat(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tcExchangefilter, tcBooktypefilter, tcSettlementfilter, tcOperation);
                }
                else
                    mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditDemat(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tcExchangefilter, tcBooktypefilter, tcSettlementfilter, tcOperation);
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            // Once this callback is queued, the worker thread ends. If the dispatcher is shut down
            // before the callback runs, the handler is never invoked.
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getAuditDematCompleted != null)
                    this.getAuditDematCompleted(this, new getAuditDematCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }));
            }).Start();
        }
    }
}
