/*
 * Runs master-data reads and updates off the calling thread and reports each outcome through a
 * matching Completed event. Each operation has a short overload that passes a null user state and
 * a full overload that queues the work with Task.Factory.StartNew. On the worker thread the full
 * overload either calls a BLL class built with CurrentUserObj, when TwoTier is set, or creates a
 * master service client through ServiceFactory and calls the matching remote method. Any exception
 * is caught and kept, then the outcome is sent to the WPF application's dispatcher, where the
 * event, if subscribed, gets an args object built from a results array, the exception, a false
 * cancelled flag and the caller's userState. Several reads also refresh the shared RoleButton
 * list.
 */
namespace FenraTo.MasterProxy
{
    public partial class MasterServiceClient
    {
        /// <summary>
        /// Short overload that passes a null userState, so handlers see null as the user state.
        /// Every short overload in this class follows this rule and adds no work of its own.
        /// </summary>
        public void UpdateDebarredAsync(string strGridRows, Model.Paramaters.DebarredEntityParam vDebarredEntity)
        {
            this.UpdateDebarredAsync(strGridRows, vDebarredEntity, null);
        }

        /// <summary>
        /// Returns at once. The update runs on a pool thread, and its string result arrives only
        /// through UpdateDebarredEntityCompleted, whose name does not follow the method name. The
        /// event is read when the work finishes, so a handler added after that point never sees
        /// this result.
        /// </summary>
        public void UpdateDebarredAsync(string strGridRows, Model.Paramaters.DebarredEntityParam vDebarredEntity, object userState)
        {
            // StartNew with the default scheduler runs the lambda on a thread-pool thread, so
            // neither the BLL call nor the remote call blocks the caller.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Left unassigned and used only in the remote branch. A new client is created for
                // each call rather than reused.
                MasterServiceClient serviceClient;
                // Stays null when the call throws, so a handler must check the error before it
                // reads the result.
                string Result = null;
                // Keeps any exception from either branch so it can be delivered in the event args.
                // Otherwise it would end the task, where nothing observes it.
                System.Exception _Exception = null;
                try
                {
                    // TwoTier selects in-process execution: the BLL object is built with
                    // CurrentUserObj and called directly, skipping the service. Otherwise the same
                    // operation goes through the master service.
                    if (TwoTier)
                    {
                        // Both layers take the entity first and the grid rows second, the reverse
                        // of this method's parameter order.
                        Result = new BLL.bllDebarredEntity(CurrentUserObj).UpdateDebarredEntity(vDebarredEntity, strGridRows);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        Result = serviceClient.UpdateDebarredEntity(vDebarredEntity, strGridRows);
                    }
                }
                catch (System.Exception ex)
                {
                    // Catching every exception keeps the completion path running, so the event is
                    // raised after both success and failure.
                    _Exception = ex;
                }
                // BeginInvoke queues the delegate on the application dispatcher and returns
                // without waiting. The empty array fills its params argument list. Handlers
                // therefore run on the dispatcher thread, not on the worker.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // With no subscriber, both the result and any exception are dropped. The
                    // cancelled flag is always false because this path has no cancellation.
                    if (UpdateDebarredEntityCompleted != null)
                        UpdateDebarredEntityCompleted(this,
                        new UpdateDebarredEntityCompletedEventArgs(new object[] { Result },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// A one-argument call binds here rather than to the full overload with its optional
        /// userState, because C# prefers a candidate that needs no defaulted parameters. The
        /// explicit null then selects the full overload.
        /// </summary>
        public void getDebarredAccCriteriaAsync(string searchCriteria)
        {
            this.getDebarredAccCriteriaAsync(searchCriteria, null);
        }

        /// <summary>
        /// Searches with the criteria string and hands handlers one Model.clsZipFile as the only
        /// element of the results array.
        /// </summary>
        public void getDebarredAccCriteriaAsync(string searchCriteria,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // Casing differs between layers (GetDebarredAccCriteria on the BLL,
                        // getDebarredAccCriteria on the service), so a rename has to be made on
                        // both sides.
                        mResult = new BLL.bllDebarredEntity(CurrentUserObj).GetDebarredAccCriteria(searchCriteria);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getDebarredAccCriteria(searchCriteria);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getDebarredAccCriteriaCompleted != null)
                        getDebarredAccCriteriaCompleted(this,
                        new getDebarredAccCriteriaCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the record number and client code with a null userState.
        /// </summary>
        public void getClientsAsync(int RecordNumber, string strClientCode)
        {
            this.getClientsAsync(RecordNumber, strClientCode, null);
        }

        /// <summary>
        /// Returns a Model.clsZipFile plus a total count and a role list. All three go into the
        /// results array in that order.
        /// </summary>
        public void getClientsAsync(int RecordNumber, string strClientCode,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                // Starts at 0 because the two-tier call takes it by ref, which needs a definitely
                // assigned variable. It is also what the event carries if no call writes it.
                int TotalCount = 0;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // RoleButtonArrey and RoleButton are not declared here, so this call
                        // updates state that outlives the request. The BLL fills the array by ref,
                        // and the count comes back through TotalCount.
                        mResult = new BLL.bllClientBankAccounts(CurrentUserObj).getClients(RecordNumber, 
                        strClientCode, ref TotalCount, ref RoleButtonArrey);
                        // Copies the array into a new list so that both branches leave RoleButton
                        // holding the returned roles.
                        RoleButton = new global::System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        // The service returns the count and the role list through out parameters
                        // placed before the inputs, unlike the BLL's trailing ref parameters.
                        mResult = serviceClient.getClients(out TotalCount, out RoleButton, RecordNumber, 
                        strClientCode);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The list passed is whatever RoleButton holds when this delegate runs on the
                    // dispatcher, not a copy taken when the call returned.
                    if (getClientsCompleted != null)
                        getClientsCompleted(this,
                        new getClientsCompletedEventArgs(new object[] { mResult, TotalCount, RoleButton },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload for a single client code.
        /// </summary>
        public void getClientBankDetailsAsync(string strClientCode)
        {
            this.getClientBankDetailsAsync(strClientCode, null);
        }

        /// <summary>
        /// Fetches the bank details for one client code as a Model.clsZipFile, with no count or
        /// role list.
        /// </summary>
        public void getClientBankDetailsAsync(string strClientCode,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // Uses the same BLL class as getClientsAsync, built anew for this call.
                        mResult = new BLL.bllClientBankAccounts(CurrentUserObj).getClientBankDetails(strClientCode);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getClientBankDetails(strClientCode);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getClientBankDetailsCompleted != null)
                        getClientBankDetailsCompleted(this,
                        new getClientBankDetailsCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload. The details object comes first and the grid rows second, and both layers
        /// keep that order.
        /// </summary>
        public void UpdateClientBankDetailsAsync(Model.ClientBankDetails o, string strGridRows)
        {
            this.UpdateClientBankDetailsAsync(o, strGridRows, null);
        }

        /// <summary>
        /// Saves bank details and reports the returned string through
        /// UpdateClientBankDetailsCompleted. On failure that string is null and the error is set.
        /// </summary>
        public void UpdateClientBankDetailsAsync(Model.ClientBankDetails o, string strGridRows,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                string Result = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL method is named UpdateBankDetails, while the service method is
                        // UpdateClientBankDetails.
                        Result = new BLL.bllClientBankAccounts(CurrentUserObj).UpdateBankDetails(o, strGridRows);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        Result = serviceClient.UpdateClientBankDetails(o, strGridRows);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (UpdateClientBankDetailsCompleted != null)
                        UpdateClientBankDetailsCompleted(this,
                        new UpdateClientBankDetailsCompletedEventArgs(new object[] { Result },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload. The operation takes no inputs, so only the null userState is forwarded.
        /// </summary>
        public void getBankMasterAsync()
        {
            this.getBankMasterAsync(null);
        }

        /// <summary>
        /// Reads the bank list with no filter. Handlers get a single Model.clsZipFile.
        /// </summary>
        public void getBankMasterAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // In two-tier mode the list comes from bllClientBankAccounts.getBankNames,
                        // whereas remote mode calls getBankMaster.
                        mResult = new BLL.bllClientBankAccounts(CurrentUserObj).getBankNames();
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getBankMaster();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getBankMasterCompleted != null)
                        getBankMasterCompleted(this,
                        new getBankMasterCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the nullable record number, the all-records flag and the
        /// option type.
        /// </summary>
        public void GetDpMasterAsync(int? vRecordnumber, bool AllRecords, string tcOptiontype)
        {
            this.GetDpMasterAsync(vRecordnumber, AllRecords, tcOptiontype, null);
        }

        /// <summary>
        /// Returns a Model.clsZipFile, a count and a role list. The steps match the other
        /// operations, though they are written with an anonymous delegate and an inline client.
        /// </summary>
        public void GetDpMasterAsync(int? vRecordnumber, bool AllRecords, string tcOptiontype,
        object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The default initialisers are needed because the dispatcher lambda captures these
                // locals, and after the try/catch the out assignments are not definite.
                int vCount = default(int);
                // This local RoleButton hides the one used by the other methods. So this
                // operation, unlike getClients or the ISIN, slip book and series reads, leaves
                // that shared list untouched.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // vRecordnumber, AllRecords and tcOptiontype pass through unchanged. Both
                    // layers return the count and roles through leading out parameters.
                    if (TwoTier)
                        mResult = new BLL.bllDpMaster(CurrentUserObj).GetDpMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptiontype);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDpMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptiontype);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // This BeginInvoke passes no argument array, unlike the others. The params
                // parameter then receives an empty array, so the behaviour is the same.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDpMasterCompleted != null) {
                        // Results are mResult, vCount and the local RoleButton, in that order.
                        this.GetDpMasterCompleted(this, new GetDpMasterCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Short overload that forwards the parameter object and the useraction string.
        /// </summary>
        public void UpdateDpMasterAsync(Model.Paramaters.DpMasterParam vDpMaster, string useraction)
        {
            this.UpdateDpMasterAsync(vDpMaster, useraction, null);
        }

        /// <summary>
        /// Sends a Dp master change described by vDpMaster, with useraction passed to both layers
        /// unchanged. The string result comes back through UpdateDpMasterCompleted.
        /// </summary>
        public void UpdateDpMasterAsync(Model.Paramaters.DpMasterParam vDpMaster, string useraction,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                string Result = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        Result = new BLL.bllDpMaster(CurrentUserObj).UpdateDpMaster(vDpMaster, useraction);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        Result = serviceClient.UpdateDpMaster(vDpMaster, useraction);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (UpdateDpMasterCompleted != null)
                        UpdateDpMasterCompleted(this,
                        new UpdateDpMasterCompletedEventArgs(new object[] { Result },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload for a criteria search.
        /// </summary>
        public void getDpAccCriteriaAsync(string searchCriteria)
        {
            this.getDpAccCriteriaAsync(searchCriteria, null);
        }

        /// <summary>
        /// Searches with the criteria string through the same BLL class as the Dp master reads.
        /// </summary>
        public void getDpAccCriteriaAsync(string searchCriteria,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL name is GetDpAccCriteria, while the service name is
                        // getDpAccCriteria.
                        mResult = new BLL.bllDpMaster(CurrentUserObj).GetDpAccCriteria(searchCriteria);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getDpAccCriteria(searchCriteria);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getDpAccCriteriaCompleted != null)
                        getDpAccCriteriaCompleted(this,
                        new getDpAccCriteriaCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload. The operation takes no inputs.
        /// </summary>
        public void GetDpLookupAsync()
        {
            this.GetDpLookupAsync(null);
        }

        /// <summary>
        /// Reads lookup data with no inputs and returns one Model.clsZipFile.
        /// </summary>
        public void GetDpLookupAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL method is GetDpLookupDetails, while the service method is
                        // GetDpLookup.
                        mResult = new BLL.bllDpMaster(CurrentUserObj).GetDpLookupDetails();
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.GetDpLookup();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetDpLookupCompleted != null)
                        GetDpLookupCompleted(this,
                        new GetDpLookupCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload for a single option name.
        /// </summary>
        public void GetInternalCodesAsync(string tcOptionName)
        {
            this.GetInternalCodesAsync(tcOptionName, null);
        }

        /// <summary>
        /// Fetches codes for tcOptionName, which is passed unchanged to either layer.
        /// </summary>
        public void GetInternalCodesAsync(string tcOptionName,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL method name is singular (GetInternalCode), while the service
                        // name is plural.
                        mResult = new BLL.bllDpMaster(CurrentUserObj).GetInternalCode(tcOptionName);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.GetInternalCodes(tcOptionName);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetInternalCodesCompleted != null)
                        GetInternalCodesCompleted(this,
                        new GetInternalCodesCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards all five report inputs.
        /// </summary>
        public void getDpDetailsAsync(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            this.getDpDetailsAsync(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, null);
        }

        /// <summary>
        /// Passes the main string, output file name, copy count, company name and action to either
        /// layer. Handlers get one Model.clsZipFile.
        /// </summary>
        public void getDpDetailsAsync(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The argument order is identical in both branches. tcCompnayName is
                        // passed under that spelling.
                        mResult = new BLL.bllDpMaster(CurrentUserObj).getDpDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getDpDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getDpDetailsCompleted != null)
                        getDpDetailsCompleted(this,
                        new getDpDetailsCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload for one main string.
        /// </summary>
        public void GetISINMasterDetailsAsync(string tcMainstring)
        {
            this.GetISINMasterDetailsAsync(tcMainstring, null);
        }

        /// <summary>
        /// Returns the details and a role list, placed in the results array in that order.
        /// </summary>
        public void GetISINMasterDetailsAsync(string tcMainstring,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // As in getClientsAsync, RoleButtonArrey is filled by ref, and RoleButton
                        // is replaced with a new list built from it.
                        mResult = new BLL.bllISINMaster(CurrentUserObj).GetISINMasterDetails(tcMainstring, 
                        ref RoleButtonArrey);
                        RoleButton = new global::System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        // The remote call returns the role list through a leading out parameter
                        // straight into RoleButton.
                        mResult = serviceClient.GetISINMasterDetails(out RoleButton, tcMainstring);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetISINMasterDetailsCompleted != null)
                        GetISINMasterDetailsCompleted(this,
                        new GetISINMasterDetailsCompletedEventArgs(new object[] { mResult, RoleButton },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards every selection, range, flag and file argument in the same
        /// order.
        /// </summary>
        public void GetDosISINMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname)
        {
            this.GetDosISINMasterAsync(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname, null);
        }

        /// <summary>
        /// Besides the Model.clsZipFile, this reports p_OutputType, a string the call sets. Both
        /// values go into the results array.
        /// </summary>
        public void GetDosISINMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                // Starts as string.Empty because the two-tier call takes it by ref. It is also
                // what handlers see when no call writes it.
                string p_OutputType = string.Empty;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The integer flags and copy count pass through unchanged, with the ref
                        // output last.
                        mResult = new BLL.bllISINMaster(CurrentUserObj).GetDosISINMaster(tcfilename, ctxtAlphaSelFrom,
                        ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType,
                        redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname, ref p_OutputType);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        // The service takes the output type as its first, out, parameter, ahead of
                        // the same inputs.
                        mResult = serviceClient.GetDosISINMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo,
                        UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetDosISINMasterCompleted != null)
                        GetDosISINMasterCompleted(this,
                        new GetDosISINMasterCompletedEventArgs(new object[] { mResult, p_OutputType },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the selection number and main string.
        /// </summary>
        public void GetcompanylisttblAsync(int tnAngleselection, string tcMainstring)
        {
            this.GetcompanylisttblAsync(tnAngleselection, tcMainstring, null);
        }

        /// <summary>
        /// Returns one Model.clsZipFile for the given selection and main string, with no role list
        /// or count.
        /// </summary>
        public void GetcompanylisttblAsync(int tnAngleselection, string tcMainstring,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllISINMaster(CurrentUserObj).Getcompanylisttbl(tnAngleselection, tcMainstring);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.Getcompanylisttbl(tnAngleselection, tcMainstring);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetcompanylisttblCompleted != null)
                        GetcompanylisttblCompleted(this,
                        new GetcompanylisttblCompletedEventArgs(new object[] { mResult },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the parameter object and the action string.
        /// </summary>
        public void GetExProcISINMastAsync(Model.ISINMasterParam vGetProcISINMasterParam, string UserAction)
        {
            this.GetExProcISINMastAsync(vGetProcISINMasterParam, UserAction, null);
        }

        /// <summary>
        /// Runs an ISIN master action and reports its string result through
        /// GetExProcISINMastCompleted.
        /// </summary>
        public void GetExProcISINMastAsync(Model.ISINMasterParam vGetProcISINMasterParam, string UserAction,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                string Result = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL method lacks the Get prefix (ExProcISINMast), while the service
                        // method is GetExProcISINMast.
                        Result = new BLL.bllISINMaster(CurrentUserObj).ExProcISINMast(vGetProcISINMasterParam, UserAction);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        Result = serviceClient.GetExProcISINMast(vGetProcISINMasterParam, UserAction);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetExProcISINMastCompleted != null)
                        GetExProcISINMastCompleted(this,
                        new GetExProcISINMastCompletedEventArgs(new object[] { Result },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload. The operation takes no inputs.
        /// </summary>
        public void getSlipBookMasterAsync()
        {
            this.getSlipBookMasterAsync(null);
        }

        /// <summary>
        /// Returns the slip book data and a role list, which also refreshes the shared RoleButton.
        /// </summary>
        public void getSlipBookMasterAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The only argument is the role array, filled by ref. The next line
                        // rebuilds RoleButton from it.
                        mResult = new BLL.bllSlipBookMaster(CurrentUserObj).getslipbook(ref RoleButtonArrey);
                        RoleButton = new global::System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getSlipBookMaster(out RoleButton);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getSlipBookMasterCompleted != null)
                        getSlipBookMasterCompleted(this,
                        new getSlipBookMasterCompletedEventArgs(new object[] { mResult, RoleButton },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the depository selections, file, copy, type and flag
        /// arguments.
        /// </summary>
        public void GetDosSlipMasterAsync(string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname)
        {
            this.GetDosSlipMasterAsync(ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype, tcFirmname, null);
        }

        /// <summary>
        /// Reports a Model.clsZipFile and the output type string, in that order.
        /// </summary>
        public void GetDosSlipMasterAsync(string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                // Initialised so the ref argument of the two-tier call is definitely assigned.
                string p_OutputType = string.Empty;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The depository and book type come first and the ref output type last,
                        // while the service puts its out parameter first.
                        mResult = new BLL.bllSlipBookMaster(CurrentUserObj).GetDosSlipMaster(ccboDepository, ccboDepositoryBooktype,
                        tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype, tcFirmname, ref p_OutputType);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.GetDosSlipMaster(out p_OutputType, ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies,
                        tnFileType, nchkentDepo, nchkentSliptype, tcFirmname);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetDosSlipMasterCompleted != null)
                        GetDosSlipMasterCompleted(this,
                        new GetDosSlipMasterCompletedEventArgs(new object[] { mResult, p_OutputType },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the parameter object and the action string.
        /// </summary>
        public void GetExProcSlipBookMastAsync(Model.slipbookdetailsParam vGetProcSlipBookExeParm, string UserAction)
        {
            this.GetExProcSlipBookMastAsync(vGetProcSlipBookExeParm, UserAction, null);
        }

        /// <summary>
        /// Runs a slip book action and reports the string result. On failure that result is null
        /// and the error is set.
        /// </summary>
        public void GetExProcSlipBookMastAsync(Model.slipbookdetailsParam vGetProcSlipBookExeParm, string UserAction,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                string Result = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL method is ExProcSlipBookMast, while the service method is
                        // GetExProcSlipBookMast.
                        Result = new BLL.bllSlipBookMaster(CurrentUserObj).ExProcSlipBookMast(vGetProcSlipBookExeParm, UserAction);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        Result = serviceClient.GetExProcSlipBookMast(vGetProcSlipBookExeParm, UserAction);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (GetExProcSlipBookMastCompleted != null)
                        GetExProcSlipBookMastCompleted(this,
                        new GetExProcSlipBookMastCompletedEventArgs(new object[] { Result },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload. The operation takes no inputs.
        /// </summary>
        public void getVovSeriesMasterAsync()
        {
            this.getVovSeriesMasterAsync(null);
        }

        /// <summary>
        /// Returns the series data and a role list. Like the other role-returning reads, it
        /// overwrites the shared RoleButton.
        /// </summary>
        public void getVovSeriesMasterAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The role array is filled by ref and then copied into a new RoleButton
                        // list.
                        mResult = new BLL.bllVoucharSeriesMaster(CurrentUserObj).getVovSeriesMaster(ref RoleButtonArrey);
                        RoleButton = new global::System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        mResult = serviceClient.getVovSeriesMaster(out RoleButton);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (getVovSeriesMasterCompleted != null)
                        getVovSeriesMasterCompleted(this,
                        new getVovSeriesMasterCompletedEventArgs(new object[] { mResult, RoleButton },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Short overload that forwards the parameter object and the action string.
        /// </summary>
        public void GetExProcVovSeriesMastAsync(Model.GetVoucharSeriesParam vGetProcVovSeriesMastExeParm, string UserAction)
        {
            this.GetExProcVovSeriesMastAsync(vGetProcVovSeriesMastExeParm, UserAction, null);
        }

        /// <summary>
        /// Runs a series action with the given parameter object and action string, and reports the
        /// string result.
        /// </summary>
        public void GetExProcVovSeriesMastAsync(Model.GetVoucharSeriesParam vGetProcVovSeriesMastExeParm, string UserAction,
        object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                MasterServiceClient serviceClient;
                string Result = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The BLL method is ExProcVovSeriesMast, while the service method carries
                        // the Get prefix.
                        Result = new BLL.bllVoucharSeriesMaster(CurrentUserObj).ExProcVovSeriesMast(vGetProcVovSeriesMastExeParm, UserAction);
                    }
                    else
                    {
                        serviceClient = ServiceFactory.CreateMasterClient();
                        Result = serviceClient.GetExProcVovSeriesMast(vGetProcVovSeriesMastExeParm, UserAction);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Like every other operation here, the event receives a single-element results
                    // array, the caught exception or null, false for cancelled, and the caller's
                    // userState.
                    if (GetExProcVovSeriesMastCompleted != null)
                        GetExProcVovSeriesMastCompleted(this,
                        new GetExProcVovSeriesMastCompletedEventArgs(new object[] { Result },
                        _Exception, false, userState));
                }), new object[0]);
            });
        }
    }
}
