/*
 * Each method here runs one data query on a thread-pool task and reports back through a matching
 * Completed event instead of a return value. Inside the task, the TwoTier flag picks the path:
 * either a business-layer class built with CurrentUserObj runs in process, or a client from
 * ServiceFactory calls the remote service. Any exception is caught and kept with the result. Both
 * are then posted to the current WPF application's dispatcher, so Completed handlers run on that
 * dispatcher's thread.
 */
#pragma warning disable 1591

namespace FenraTo.QueryDataProxy {
    using System;
    using System.ServiceModel;
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        

        /// <summary>
        /// Returns at once; the eight arguments are passed unchanged and in the same order to
        /// whichever tier runs the query, and userState comes back untouched in the event args so a
        /// caller can tell overlapping calls apart.
        /// </summary>
        public void NbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier is read when the task runs, not when the method is called, so
                    // changing it in between affects calls that are already queued.
                    if (this.TwoTier) {
                        mResult = new BLL.bllDashBoard(this.CurrentUserObj).Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance, tcClientcode);
                    }
                    else
                    {
                        // A new service client is created for every call; no client is shared
                        // between these methods.
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance, tcClientcode);
                     }                   
                }
                catch (System.Exception ex) {
                    // Catching every exception keeps a failure from vanishing inside the task; it
                    // reaches the handler instead, and mResult stays null.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback without waiting, so the task finishes before any
                // handler has run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                // The event is checked when the dispatcher runs the callback, so only handlers
                // subscribed by then are called; with none, both result and exception are dropped.
                if((this.NbfcctrlCompleted != null)) {
                        // The result travels as the only element of an object array, and the
                        // boolean argument is always false on this path, success or failure.
                        this.NbfcctrlCompleted(this, new NbfcctrlCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        
        /// <summary>
        /// Same flow as NbfcctrlAsync, using the same dashboard business class, with a date range
        /// and three codes as filters.
        /// </summary>
        public void IVRLogDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string LDClientCode, string CDSLCode, string NSDLCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllDashBoard(this.CurrentUserObj).IVRLogDetails(tdStartDate, tdEndDate, LDClientCode, CDSLCode, NSDLCode);
                    }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.IVRLogDetails(tdStartDate, tdEndDate, LDClientCode, CDSLCode, NSDLCode);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Posted to the dispatcher for the same reason as above, so IVRLogDetailsCompleted
                // handlers can safely touch UI objects.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.IVRLogDetailsCompleted != null)) {
                        this.IVRLogDetailsCompleted(this, new IVRLogDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        
        public void GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                // Unlike the other methods, the result starts as an empty list rather than null,
                // so on failure handlers get an empty list along with the exception.
                System.Collections.Generic.List<string> mResult = new System.Collections.Generic.List<string>();
                try {
                    if (this.TwoTier) {
                        // Role details come from a different business class than the dashboard
                        // queries, but CurrentUserObj is still passed to it.
                        mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).GetRolesDetails(AddRole, EditRole, DeleteRole);
                    }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.GetRolesDetails(AddRole, EditRole, DeleteRole);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.GetRolesDetailsCompleted != null)) {
                        this.GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        
        /// <summary>
        /// The single entity argument is handed unchanged to either tier; both here and in
        /// getExchProbableBreakAsync, the two-tier path uses the shortage-delivery business class.
        /// </summary>
        public void getProbableBreakAsync(Model.ShortageDeliveryEntity param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getProbableBreak(param);
                    }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        // The remote path calls the service operation with the same name, so both
                        // tiers must accept the same entity type.
                        mResult = QuanevoDataClient.getProbableBreak(param);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.getProbableBreakCompleted != null)) {
                        this.getProbableBreakCompleted(this, new getProbableBreakCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        
        /// <summary>
        /// Identical to getProbableBreakAsync except that each tier calls its getExchProbableBreak
        /// operation and the outcome is raised on getExchProbableBreakCompleted.
        /// </summary>
        public void getExchProbableBreakAsync(Model.ShortageDeliveryEntity param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getExchProbableBreak(param);
                    }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.getExchProbableBreak(param);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                // The result is reported only through this event; if nothing has subscribed, a
                // caller has no other way to see the result or the failure.
                if((this.getExchProbableBreakCompleted != null)) {
                        this.getExchProbableBreakCompleted(this, new getExchProbableBreakCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
    }
    }

#pragma warning restore 1591
