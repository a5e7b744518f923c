/*
 * Wraps blocking utility service calls as asynchronous methods that report back only through
 * Completed events. Each method starts a task, calls the synchronous operation on a client
 * obtained from ServiceFactory, and catches any exception instead of letting it escape the task.
 * It then queues a callback on the WPF application dispatcher. That callback raises the matching
 * event on the UI thread with the return value, any out values, the caught exception, a cancelled
 * flag of false and the caller's userState. None of the methods returns anything, so callers learn
 * of results or failures only by handling the events.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;

namespace FenraTo.UtilityServiceProxy
{
    public partial class UtilityServiceClient
    {
        /// <summary>
        /// Handlers receive three values in the order return value, output file name, saved file.
        /// The event argument class reads them by position, so reordering the array changes what
        /// handlers see.
        /// </summary>
        public void SaveUnRegiSubBrokAsync(DateTime tdStartdate, DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename, object userState = null) {
            // StartNew returns at once and the task is discarded. The caller gets no handle to
            // wait on, so completion or failure is visible only through the event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out locals start at their defaults. If the service call throws before
                // assigning them, the event still fires, with nulls in those slots alongside the
                // exception.
                string tcOutputfile = default(string);
                Model.clsZipFile SaveFile = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The client is requested from the factory inside the task, once per
                    // operation. This call blocks the worker thread, not the UI thread, until the
                    // service answers or fails.
                    mResult = ServiceFactory.CreateUtilityServiceClient().SaveUnRegiSubBrok(out tcOutputfile, out SaveFile, tdStartdate, tdEndDate, tnDatasessionid, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnProductcode, tcProducttype, tcBackend, tcXmlFilename);
                }
                catch (System.Exception e) {
                    // Every exception, including communication faults, is stored rather than
                    // rethrown. A failed call therefore still raises the event, with the error set
                    // and the result slots left at their defaults.
                    _Exception = e;
                }
                // BeginInvoke queues the raise on the UI dispatcher and does not wait for it.
                // Handlers therefore run on the UI thread and can update controls directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs on the UI thread when the queued action executes. A
                    // handler attached after the call started, but before this action runs, still
                    // receives the result.
                    if (this.SaveUnRegiSubBrokCompleted != null) {
                        // The cancelled argument is always false: these methods offer no way to
                        // cancel, so handlers never see a cancelled completion.
                        this.SaveUnRegiSubBrokCompleted(this, new SaveUnRegiSubBrokCompletedEventArgs(new object[] {
                                mResult, tcOutputfile, SaveFile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// This is the only method in this group that picks its path. With TwoTier set it runs the
        /// business layer in this process for CurrentUserObj; otherwise it goes through the service
        /// client. Either way the result reaches handlers through the same event.
        /// </summary>
        public void GetDetailsforBankRecFileAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read on the worker thread when the task runs, not at the moment
                    // this method was called.
                    if (TwoTier)
                        mResult = new BLL.bllBankRecFile(CurrentUserObj).GetDetailsforBankRecFile();
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().GetDetailsforBankRecFile();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDetailsforBankRecFileCompleted != null) {
                        this.GetDetailsforBankRecFileCompleted(this, new GetDetailsforBankRecFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Handlers receive three values in order: the returned file, the file name from the first
        /// out parameter and the reversal file from the second.
        /// </summary>
        public void GetBankReceiptDataAsync(string tcImportfile, int tnAngleselection, Model.BankRecFileSC obj, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcFiletoimport = default(string);
                Model.clsZipFile loReversalfile = default(Model.clsZipFile);
                string tcFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out values are assigned by the call. They are meaningful to handlers
                    // only when the event's error is null.
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetBankReceiptData(out tcFiletoimport, out loReversalfile, tcFileName, tnAngleselection, obj);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBankReceiptDataCompleted != null) {
                        this.GetBankReceiptDataCompleted(this, new GetBankReceiptDataCompletedEventArgs(new object[] {
                                mResult, tcFiletoimport, loReversalfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike most methods here, this one yields a string rather than a zip file object.
        /// Handlers get that string as the single result value.
        /// </summary>
        public void AddLicenseActAsync(string lcFileName, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().AddLicenseAct(lcFileName, tcOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AddLicenseActCompleted != null) {
                        this.AddLicenseActCompleted(this, new AddLicenseActCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The date range, four narration lines, series code, special JV value and offset account
        /// are forwarded as given. tnOnlyothershort is an int flag that is not checked here.
        /// </summary>
        public void GetManualSpanJVDetAsync(List<Model.getExchangemaster> tcExchange, DateTime ldStartDate, DateTime ldEndDate, string OptionName, string tcSeriescode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, int tnOnlyothershort, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<Model.getExchangemaster> lstExchange = default(System.Collections.Generic.List<Model.getExchangemaster>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Only the returned file is packed for handlers; this call has no out values.
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetManualSpanJVDet(lstExchange, ldStartDate, ldEndDate, OptionName, tcSeriescode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tnOnlyothershort);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetManualSpanJVDetCompleted != null) {
                        this.GetManualSpanJVDetCompleted(this, new GetManualSpanJVDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The XML file name comes back through the out parameter and becomes the second result
        /// slot, after the returned file.
        /// </summary>
        public void GetClientPldgeDetailsAsync(DateTime tdTransdate, DateTime tdMarketdate, int tnExchangepledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string lcXmlFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetClientPldgeDetails(out lcXmlFileName, tdTransdate, tdMarketdate, tnExchangepledge);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientPldgeDetailsCompleted != null) {
                        this.GetClientPldgeDetailsCompleted(this, new GetClientPldgeDetailsCompletedEventArgs(new object[] {
                                mResult, lcXmlFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// ExportExcPledgeScrip takes its out parameter last, unlike the earlier calls. The result
        /// array still puts the return value first and vFileDetail second.
        /// </summary>
        public void ExportExcPledgeScripAsync(DateTime tdTransactiondate, string tcXmlFile, string tcExchangecode, string tcOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile vFileDetail = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ExportExcPledgeScrip(tdTransactiondate, tcXmlFile, tcExchangecode, tcOperation, out vFileDetail);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExportExcPledgeScripCompleted != null) {
                        this.ExportExcPledgeScripCompleted(this, new ExportExcPledgeScripCompletedEventArgs(new object[] {
                                mResult, vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Apart from userState this takes no input. If it is started twice before either finishes,
        /// the event fires twice, and userState is the only way for a handler to tell the two
        /// apart.
        /// </summary>
        public void getSeriesMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getSeriesMaster();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSeriesMasterCompleted != null) {
                        this.getSeriesMasterCompleted(this, new getSeriesMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// All twelve arguments are captured by the task's closure and forwarded unchanged. Nothing
        /// is validated on the client side, so bad values surface only as a service-side error in
        /// the event.
        /// </summary>
        public void GetFundsTransferDetAsync(string tcFiletouse, int tnchkClientbocode, string tcFilepath, string tcPySeriescode, string tcPySeriestag, string tcReSeriescode, string tcReSeriestag, string tcJvSeriescode, string tcJvSeriestag, DateTime dtTransactiondate, string tcExchange, int tnPurpose, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetFundsTransferDet(tcFiletouse, tnchkClientbocode, tcFilepath, tcPySeriescode, tcPySeriestag, tcReSeriescode, tcReSeriestag, tcJvSeriescode, tcJvSeriestag, dtTransactiondate, tcExchange, tnPurpose);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFundsTransferDetCompleted != null) {
                        this.GetFundsTransferDetCompleted(this, new GetFundsTransferDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The three dates are forwarded as given; the code does not check that the start date
        /// comes before the end date.
        /// </summary>
        public void GetGstDetailsAsync(string tcExchange, DateTime tdTransDate, DateTime tdStartDate, DateTime tdEndDate, string tcoptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetGstDetails(tcExchange, tdTransDate, tdStartDate, tdEndDate, tcoptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetGstDetailsCompleted != null) {
                        this.GetGstDetailsCompleted(this, new GetGstDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Expscsigstdet and getClientAdhocDtls share one shape: a date range goes in and a single
        /// zip file object comes out as the only result slot.
        /// </summary>
        public void ExpscsigstdetAsync(DateTime tdStarddate, DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Expscsigstdet(tdStarddate, tdEnddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExpscsigstdetCompleted != null) {
                        this.ExpscsigstdetCompleted(this, new ExpscsigstdetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getClientAdhocDtlsAsync(DateTime tdStarddate, DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getClientAdhocDtls(tdStarddate, tdEnddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientAdhocDtlsCompleted != null) {
                        this.getClientAdhocDtlsCompleted(this, new getClientAdhocDtlsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The file name returns through an out parameter and fills the second result slot. Nothing
        /// links this call to setReceiptEntryMovementAsync. If the two must run in order, the
        /// caller starts the second from the first's handler.
        /// </summary>
        public void getReceiptEntryMovementAsync(string vClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string vFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getReceiptEntryMovement(vClientCode, out vFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getReceiptEntryMovementCompleted != null) {
                        this.getReceiptEntryMovementCompleted(this, new getReceiptEntryMovementCompletedEventArgs(new object[] {
                                mResult, vFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The result is a bool. When the call throws, handlers get the default false together with
        /// the exception, so they must check the error before treating false as the service's
        /// answer.
        /// </summary>
        public void setReceiptEntryMovementAsync(string vReceiptSpanXmlFile, string vClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                bool mResult = default(bool);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().setReceiptEntryMovement(vReceiptSpanXmlFile, vClientCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setReceiptEntryMovementCompleted != null) {
                        this.setReceiptEntryMovementCompleted(this, new setReceiptEntryMovementCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The int parameters are passed to the service unchanged. The extra zip file from the out
        /// parameter becomes the second result slot, after the returned file.
        /// </summary>
        public void FTMobileTradingAsync(Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile lozip = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().FTMobileTrading(out lozip, _Ftmobiletrading, tcFirmfilter, tnEntiredate, tdStartdate, tdEnddate, tcVersioncontrol, tnConverttoonline, tnOnlymodified);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.FTMobileTradingCompleted != null) {
                        this.FTMobileTradingCompleted(this, new FTMobileTradingCompletedEventArgs(new object[] {
                                mResult, lozip}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same shape as the other date-range exports: both dates go to the service, and one
        /// returned file object is the event's only value.
        /// </summary>
        public void ipofileexpAsync(DateTime tdStartdate, DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ipofileexp(tdStartdate, tdEnddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ipofileexpCompleted != null) {
                        this.ipofileexpCompleted(this, new ipofileexpCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The returned file comes first in the result array, then the file name from the out
        /// parameter, in the same order as getReceiptEntryMovementAsync.
        /// </summary>
        public void getpaymentrecptAsync(string tcClientcode, DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string vFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getpaymentrecpt(tcClientcode, tdEnddate, out vFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getpaymentrecptCompleted != null) {
                        this.getpaymentrecptCompleted(this, new getpaymentrecptCompletedEventArgs(new object[] {
                                mResult, vFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Only the returned file is passed on; there is no out value, so the event carries a
        /// single result slot.
        /// </summary>
        public void getDividendRecoAsync(string tcClientcode, DateTime tdUptoDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getDividendReco(tcClientcode, tdUptoDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDividendRecoCompleted != null) {
                        this.getDividendRecoCompleted(this, new getDividendRecoCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Both file names go straight to the service, and the single returned object becomes the
        /// event's result. A null result with a null error means the service itself returned null.
        /// </summary>
        public void physicalflagAsync(string tcFilename, string tcMainFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().physicalflag(tcFilename, tcMainFilename);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.physicalflagCompleted != null) {
                        this.physicalflagCompleted(this, new physicalflagCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
