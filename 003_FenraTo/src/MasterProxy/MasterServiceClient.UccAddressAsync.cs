/*
 * Each method runs one master-data read or update on a thread-pool task and reports back through
 * its matching Completed event. Inside the task, TwoTier picks the path: when true, a new BLL
 * object built with CurrentUserObj does the work in-process; otherwise a new client from
 * ServiceFactory.CreateMasterClient makes the synchronous service call. Any exception is caught
 * and handed to the event arguments along with whatever result was already set. The event is then
 * raised on the WPF application dispatcher. TwoTier and CurrentUserObj are read when the task
 * runs, not when the method is called, and concurrent calls may complete in any order.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Runs a master search on a background task and returns without waiting for it. The four
        /// search arguments go unchanged to either the BLL or the service getSearchMaster, and the
        /// result arrives as the single element of the getSearchMasterCompleted arguments.
        /// </summary>
        public void getSearchMasterAsync(int tnAngleselection, string lcFilter, int tnOptionNo, string tcsubstring, object userState = null) {
            // ser is this instance. It is both the sender of the Completed event and the object
            // whose event field is read on the dispatcher, so handlers see the client they
            // subscribed on, not the temporary svc.
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                // Both locals are captured by the dispatcher callback. mResult stays null if the
                // call throws, so a handler receives either a result with no exception, or a null
                // result with the exception.
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    // TwoTier chooses the in-process business logic over the remote service, and
                    // it is read on the worker thread each time the task runs.
                    if (TwoTier)
                    {
                        // A new BLL object is built for every call from CurrentUserObj, so no
                        // instance state is shared between searches.
                        mResult = new BLL.bllCliaddmodification(CurrentUserObj).getSearchMaster(tnAngleselection, lcFilter, tnOptionNo, tcsubstring);
                    }
                    else
                    {
                        // The synchronous call is made on a newly created client rather than on
                        // this instance, which only raises the event.
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.getSearchMaster(tnAngleselection, lcFilter, tnOptionNo, tcsubstring);
                    }
                }
                catch (System.Exception exError)
                {
                    // Catching every exception keeps it from going unobserved inside the task; the
                    // exception is delivered to handlers through the event arguments instead.
                    _Exception = exError;
                }
                // BeginInvoke queues the callback on the UI dispatcher and returns without
                // waiting, so the worker task ends right after queuing. Handlers therefore run on
                // the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // With no subscribers, the result and any exception are dropped without
                    // notice, because nothing else stores them.
                    if (ser.getSearchMasterCompleted != null)
                        ser.getSearchMasterCompleted(ser, new getSearchMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Loads client address data and reports three values to GetClientAddressCompleted, in this
        /// order: the result, a record count and the RoleButton string list.
        /// </summary>
        public void GetClientAddressAsync(Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                // The BLL hands back the role buttons as an array and the service hands them back
                // as a List. Both forms are declared, and the array is converted to a List before
                // it is reported.
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                // vCount stays 0 if the callee throws without assigning it, so a failed load
                // reports a count of 0 alongside the exception.
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL signature takes the inputs first and the two out parameters
                        // last. The service call below takes the outs first, so argument order
                        // differs between the two branches.
                        mResult = new BLL.bllCliaddmodification(CurrentUserObj).GetClientAddress(vRecordnumber, AllRecords, cclientcode, out vCount, out RoleButtonArrey);
                        // If the BLL leaves RoleButtonArrey null, the List constructor throws
                        // ArgumentNullException. mResult is already set at that point, so handlers
                        // receive both the result and that exception.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        // The service fills RoleButton directly as a List, so no conversion is
                        // needed on this path.
                        mResult = svc.GetClientAddress(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The array carries mResult, vCount and RoleButton in that order. The
                    // event-args class receives them only by position, so reordering changes what
                    // each slot holds.
                    if (ser.GetClientAddressCompleted != null)
                        ser.GetClientAddressCompleted(ser, new GetClientAddressCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Runs getstatecitylookup with no inputs, so the BLL and service branches differ only in
        /// where the work runs. The single result goes to getstatecitylookupCompleted.
        /// </summary>
        public void getstatecitylookupAsync(object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllCliaddmodification(CurrentUserObj).getstatecitylookup();
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.getstatecitylookup();
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.getstatecitylookupCompleted != null)
                        ser.getstatecitylookupCompleted(ser, new getstatecitylookupCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Sends a CliAddModificationParam, together with UserAction passed through unchanged, to
        /// GetAddressDetails. Whatever that returns is the single element handed to
        /// GetAddressDetailsCompleted.
        /// </summary>
        public void GetAddressDetailsAsync(Model.CliAddModificationParam vAddressParam, string UserAction, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // vAddressParam is read on the worker thread, so the caller should leave
                        // that object unchanged until the Completed event arrives.
                        mResult = new BLL.bllCliaddmodification(CurrentUserObj).GetAddressDetails(vAddressParam, UserAction);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetAddressDetails(vAddressParam, UserAction);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetAddressDetailsCompleted != null)
                        ser.GetAddressDetailsCompleted(ser, new GetAddressDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Follows the same flow as GetClientAddressAsync, but is backed by
        /// bllCliUccDetails.GetUccDetails and the service GetUccDetails. It reports the result,
        /// count and RoleButton list to GetUccDetailsCompleted.
        /// </summary>
        public void GetUccDetailsAsync(Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllCliUccDetails(CurrentUserObj).GetUccDetails(vRecordnumber, AllRecords, cclientcode, out vCount, out RoleButtonArrey);
                        // A null array from the BLL makes this conversion throw after mResult is
                        // set, so the handler gets a result together with the exception.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetUccDetails(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetUccDetailsCompleted != null)
                        ser.GetUccDetailsCompleted(ser, new GetUccDetailsCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Submits vUccParam with UserAction through GetUccUpdate and reports its single return
        /// value. Both branches take the arguments in the same order.
        /// </summary>
        public void GetUccUpdateAsync(Model.CliUccDetailsParam vUccParam, string UserAction, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllCliUccDetails serves both this update and the nominee update below,
                        // each through a fresh instance.
                        mResult = new BLL.bllCliUccDetails(CurrentUserObj).GetUccUpdate(vUccParam, UserAction);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetUccUpdate(vUccParam, UserAction);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetUccUpdateCompleted != null)
                        ser.GetUccUpdateCompleted(ser, new GetUccUpdateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Submits nominee details with UserAction through GetNomineeUpdate. Apart from the
        /// parameter type and the event raised, it mirrors GetUccUpdateAsync.
        /// </summary>
        public void GetNomineeUpdateAsync(Model.CliNomineeDetailsParam vNomineeParam, string UserAction, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllCliUccDetails(CurrentUserObj).GetNomineeUpdate(vNomineeParam, UserAction);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetNomineeUpdate(vNomineeParam, UserAction);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetNomineeUpdateCompleted != null)
                        ser.GetNomineeUpdateCompleted(ser, new GetNomineeUpdateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Looks up a client global option by OptionName and reports the result and the RoleButton
        /// list. There is no count, so the event array has two elements instead of three.
        /// </summary>
        public void getClientGlobalOptionAsync(string OptionName, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process method is getClientGlobalDetails while the service call
                        // is getClientGlobalOption. A change on one path has to be matched on the
                        // other under its differing name.
                        mResult = new BLL.bllClientGlobalOption(CurrentUserObj).getClientGlobalDetails(OptionName, out RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        // Here the out parameter follows OptionName, the same order as on the BLL
                        // path. This differs from the count-returning methods, where the service
                        // outs come first.
                        mResult = svc.getClientGlobalOption(OptionName, out RoleButton);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.getClientGlobalOptionCompleted != null)
                        ser.getClientGlobalOptionCompleted(ser, new getClientGlobalOptionCompletedEventArgs(new object[] { mResult, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Submits vGlobalParam with UserAction. The in-process path calls getclientglobalupdate
        /// and the service path calls GetGlobalOptUpdate; either return value is reported alone.
        /// </summary>
        public void GetGlobalOptUpdateAsync(Model.CliGlobalOptionParam vGlobalParam, string UserAction, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientGlobalOption(CurrentUserObj).getclientglobalupdate(vGlobalParam, UserAction);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetGlobalOptUpdate(vGlobalParam, UserAction);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetGlobalOptUpdateCompleted != null)
                        ser.GetGlobalOptUpdateCompleted(ser, new GetGlobalOptUpdateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Loads client brokerage data, passing TableName, brcode and familycode along with the
        /// record selection. It reports the result, count and RoleButton list to
        /// GetClientMastBrokCompleted.
        /// </summary>
        public void GetClientMastBrokAsync(Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, string TableName, string brcode, string familycode, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        // In the BLL call the two out parameters sit between TableName and brcode,
                        // while the service call puts them first. The inputs therefore follow a
                        // different order on each path; brcode and familycode come last in both.
                        mResult = new BLL.bllClientMasterBrokerage(CurrentUserObj).GetClientBrokDetails(vRecordnumber, AllRecords, cclientcode, TableName, out vCount, out RoleButtonArrey, brcode, familycode);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetClientMastBrok(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode, TableName, brcode, familycode);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetClientMastBrokCompleted != null)
                        ser.GetClientMastBrokCompleted(ser, new GetClientMastBrokCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Fetches brokerage master data for Tablename, calling GetBrokeCodeMaster in-process or
        /// GetBrokMaster remotely. The single result is reported.
        /// </summary>
        public void GetBrokMasterAsync(string Tablename, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientMasterBrokerage(CurrentUserObj).GetBrokeCodeMaster(Tablename);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetBrokMaster(Tablename);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetBrokMasterCompleted != null)
                        ser.GetBrokMasterCompleted(ser, new GetBrokMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Has the same shape as GetBrokMasterAsync, but calls GetChargeCodeMaster on both paths
        /// and raises GetChargeCodeMasterCompleted.
        /// </summary>
        public void GetChargeCodeMasterAsync(string Tablename, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientMasterBrokerage(CurrentUserObj).GetChargeCodeMaster(Tablename);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetChargeCodeMaster(Tablename);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetChargeCodeMasterCompleted != null)
                        ser.GetChargeCodeMasterCompleted(ser, new GetChargeCodeMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Submits a CliMasterParam with UserAction to GetBrokUpdate on either path and reports the
        /// single return value.
        /// </summary>
        public void GetBrokUpdateAsync(Model.CliMasterParam vUccParam, string UserAction, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // Like the brokerage reads above, this call builds its own
                        // bllClientMasterBrokerage instance from CurrentUserObj.
                        mResult = new BLL.bllClientMasterBrokerage(CurrentUserObj).GetBrokUpdate(vUccParam, UserAction);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetBrokUpdate(vUccParam, UserAction);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetBrokUpdateCompleted != null)
                        ser.GetBrokUpdateCompleted(ser, new GetBrokUpdateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Loads contract STP settings with the same record-selection arguments as
        /// GetClientAddressAsync and reports the result, count and RoleButton list. In-process this
        /// calls GetContractSTPDetails; remotely it calls GetContractSTPSetting.
        /// </summary>
        public void GetContractSTPSettingAsync(Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllContractSTPSetting(CurrentUserObj).GetContractSTPDetails(vRecordnumber, AllRecords, cclientcode, out vCount, out RoleButtonArrey);
                        // Converting the BLL array gives both paths the same List type in the
                        // event arguments.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetContractSTPSetting(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetContractSTPSettingCompleted != null)
                        ser.GetContractSTPSettingCompleted(ser, new GetContractSTPSettingCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Sends a ClientContractSTPParam to GetContractStpDetails in-process, or to
        /// GetContractSTPDetails remotely. Only the result is reported, with no count or role list.
        /// </summary>
        public void GetContractSTPDetailsAsync(Model.ClientContractSTPParam vAddressParam, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllContractSTPSetting(CurrentUserObj).GetContractStpDetails(vAddressParam);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.GetContractSTPDetails(vAddressParam);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.GetContractSTPDetailsCompleted != null)
                        ser.GetContractSTPDetailsCompleted(ser, new GetContractSTPDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Loads exchange master rows selected by RecordNum, AllRecords and tcOptionType. It
        /// reports the result, count and RoleButton list in that order.
        /// </summary>
        public void getExchangeMasterAsync(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        // bllExchangeMaster also serves the employee target methods below, and
                        // each call still builds a new instance.
                        mResult = new BLL.bllExchangeMaster(CurrentUserObj).GetExchangeMaster(RecordNum, AllRecords, tcOptionType, out vCount, out RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.getExchangeMaster(out vCount, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.getExchangeMasterCompleted != null)
                        ser.getExchangeMasterCompleted(ser, new getExchangeMasterCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// This method starts its work with Task.Factory.StartNew, which schedules on
        /// TaskScheduler.Current, whereas Task.Run always uses the default scheduler. It also
        /// raises the event with this directly instead of through a ser alias.
        /// </summary>
        public void GetExchangeMasterDetailAsync(Model.getExchangeMast vExchParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // mResult is typed string here, so both GetExchangeMasterDetail calls must return
                // a string. On failure, the handler receives null.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Each branch is a single statement, so the service client is created, used
                    // inline and not kept.
                    if (TwoTier)
                        mResult = new BLL.bllExchangeMaster(CurrentUserObj).GetExchangeMasterDetail(vExchParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetExchangeMasterDetail(vExchParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The event field is read inside the queued callback, at delivery time.
                // Subscribers added after the call but before delivery therefore still receive the
                // result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetExchangeMasterDetailCompleted != null) {
                        this.GetExchangeMasterDetailCompleted(this, new GetExchangeMasterDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Loads employee target master rows with the same RecordNum, AllRecords and tcOptionType
        /// inputs as getExchangeMasterAsync. The in-process method is GetEmployeeMaster on
        /// bllExchangeMaster.
        /// </summary>
        public void getEmployeeTargetMasterAsync(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllExchangeMaster(CurrentUserObj).GetEmployeeMaster(RecordNum, AllRecords, tcOptionType, out vCount, out RoleButtonArrey);
                        // As in the other list loads, a null array from the BLL becomes an
                        // exception here after mResult is already assigned.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.getEmployeeTargetMaster(out vCount, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.getEmployeeTargetMasterCompleted != null)
                        ser.getEmployeeTargetMasterCompleted(ser, new getEmployeeTargetMasterCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Saves an EmployeeTargetMaster through SetEmpTargetMaster and reports its return value.
        /// Unlike the other updates, it passes no UserAction.
        /// </summary>
        public void SetEmpTargetMasterAsync(Model.EmployeeTargetMaster vExchParam, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllExchangeMaster(CurrentUserObj).SetEmpTargetMaster(vExchParam);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        mResult = svc.SetEmpTargetMaster(vExchParam);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.SetEmpTargetMasterCompleted != null)
                        ser.SetEmpTargetMasterCompleted(ser, new SetEmpTargetMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Loads getGroupExchangeBook data. The in-process path uses
        /// bllExchangeBooktype.GetExchangeBooktype and the remote path uses getGroupExchangeBook;
        /// both report the result, count and RoleButton list.
        /// </summary>
        public void getGroupExchangeBookAsync(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            MasterServiceClient ser = (MasterServiceClient)this;
            System.Threading.Tasks.Task.Run(() =>
            {
                Exception _Exception = null;
                string[] RoleButtonArrey = null;
                System.Collections.Generic.List<string> RoleButton = null;
                object mResult = null;
                int vCount = 0;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllExchangeBooktype(CurrentUserObj).GetExchangeBooktype(RecordNum, AllRecords, tcOptionType, out vCount, out RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svc = ServiceFactory.CreateMasterClient();
                        // The service method takes vCount and RoleButton first, then the three
                        // selection inputs, the reverse of the BLL order above.
                        mResult = svc.getGroupExchangeBook(out vCount, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (System.Exception exError)
                {
                    _Exception = exError;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ser.getGroupExchangeBookCompleted != null)
                        ser.getGroupExchangeBookCompleted(ser, new getGroupExchangeBookCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                }));
            });
        }
    }
}
