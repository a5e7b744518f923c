/*
 * Starts receipt-request, allocation and lock-state operations without blocking the caller, and
 * reports each outcome through a Completed event. Every Async method queues a task with
 * Task.Factory.StartNew, makes one blocking call, and captures either the result or the thrown
 * exception in locals. It then posts a lambda to Application.Current.Dispatcher with BeginInvoke,
 * so the event is raised on the UI thread rather than on the worker. The receipt-request methods
 * other than BulkUpdateAsync choose between a local BLL.bllReceiptRequest built from
 * CurrentUserObj and the remote client, depending on TwoTier.
 */
namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Calls may overlap and finish in any order because each runs on its own task. userState
        /// is handed back untouched in the event args, so a caller can tell which request a result
        /// belongs to.
        /// </summary>
        public void getDivPoolAllocAsync(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null, so when the service call throws, the event still fires with a
                // null result next to the captured exception.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The client comes from ServiceFactory.CreateDayToDayClient on every call, not
                    // from this ClientBase instance, and the call blocks the pool thread until it
                    // returns.
                    mResult = ServiceFactory.CreateDayToDayClient().getDivPoolAlloc(tcScripcode, tdTransactiondt, tnRatepershare, tdEnddate, tcScripxmlfile);
                }
                catch (System.Exception e) {
                    // Every exception is caught here, so nothing escapes the task; a failure
                    // reaches the caller only through the Error carried by the event args.
                    _Exception = e;
                }
                // BeginInvoke queues the raise and returns at once, so the worker thread does not
                // wait for handlers to finish.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs on the UI thread at raise time, so a handler attached
                    // after the call started but before it completed still receives the outcome.
                    if (this.getDivPoolAllocCompleted != null) {
                        // The result is wrapped in a one-element object array, the layout the
                        // event-args constructor takes. Cancelled is always false because these
                        // methods offer no cancellation.
                        this.getDivPoolAllocCompleted(this, new getDivPoolAllocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getLockstateAsync(System.DateTime tdJvdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // A failed call leaves mResult at 0, so the event args then hold 0 together with
                // the exception; a handler has to test Error before treating 0 as a real lock
                // state.
                int mResult = default(int);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getLockstate(tdJvdate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getLockstateCompleted != null) {
                        this.getLockstateCompleted(this, new getLockstateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void saveliquidbeesallocAsync(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().saveliquidbeesalloc(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.saveliquidbeesallocCompleted != null) {
                        this.saveliquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getMasterdetforBonusallocAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getMasterdetforBonusalloc();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMasterdetforBonusallocCompleted != null) {
                        this.getMasterdetforBonusallocCompleted(this, new getMasterdetforBonusallocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// All ten query arguments are forwarded unchanged to whichever back end TwoTier selects;
        /// nothing is validated or defaulted here.
        /// </summary>
        public void GetReceiptRequestAsync(System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read when the task runs, not when the method is called, so
                    // changing it in between affects a pending call. When it is true, the work
                    // runs in this process through a new bllReceiptRequest built from
                    // CurrentUserObj; otherwise it goes to the remote service.
                    if (TwoTier)
                        mResult = new BLL.bllReceiptRequest(CurrentUserObj).GetReceiptRequest(fromdate, todate, tcReceiptstatus, OptionType, NoofRec, tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().GetReceiptRequest(fromdate, todate, tcReceiptstatus, OptionType, NoofRec, tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetReceiptRequestCompleted != null) {
                        this.GetReceiptRequestCompleted(this, new GetReceiptRequestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Uses the same TwoTier split as GetReceiptRequestAsync and returns a clsZipFile for one
        /// client code and token.
        /// </summary>
        public void GetClientReceiptRequestDetailsAsync(string ClientCode, int token, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllReceiptRequest(CurrentUserObj).GetClientReceiptRequestDetails(ClientCode, token);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().GetClientReceiptRequestDetails(ClientCode, token);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientReceiptRequestDetailsCompleted != null) {
                        this.GetClientReceiptRequestDetailsCompleted(this, new GetClientReceiptRequestDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetReceiptRequestInitialDataAsync(System.DateTime From, System.DateTime To, string tcReceiptstatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllReceiptRequest(CurrentUserObj).GetReceiptRequestInitialData(From, To, tcReceiptstatus);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().GetReceiptRequestInitialData(From, To, tcReceiptstatus);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetReceiptRequestInitialDataCompleted != null) {
                        this.GetReceiptRequestInitialDataCompleted(this, new GetReceiptRequestInitialDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void SetReceiptRequestAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // SetReceiptRequest returns an int. A failure leaves 0, which looks like a real 0
                // unless Error is checked.
                int mResult = default(int);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllReceiptRequest(CurrentUserObj).SetReceiptRequest(FileName);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().SetReceiptRequest(FileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetReceiptRequestCompleted != null) {
                        this.SetReceiptRequestCompleted(this, new SetReceiptRequestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike the other receipt-request methods, this one has no TwoTier branch: it always
        /// calls the remote client, even when the others run locally.
        /// </summary>
        public void BulkUpdateAsync(string StatusCond, string StatusUpdate, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, System.Collections.Generic.List<Model.ReceiptRequestEntity> _RecReq, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // There is no result variable because BulkUpdate returns nothing; success is
                // signalled only by a null Error.
                System.Exception _Exception = null;
                try {
                    // The _RecReq list is captured by the task and used on the worker thread after
                    // this method has returned, so changing it before BulkUpdateCompleted fires
                    // can alter what is sent.
                    ServiceFactory.CreateDayToDayClient().BulkUpdate(StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BulkUpdateCompleted != null) {
                        // Uses the base AsyncCompletedEventArgs to match the event's type, so
                        // handlers get only Error, Cancelled and UserState.
                        this.BulkUpdateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }
    }
}
