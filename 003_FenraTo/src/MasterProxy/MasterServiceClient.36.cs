namespace FenraTo.MasterProxy {
    using System;
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, MasterService {

/// <summary>
/// Each *Async method here follows one pattern. It calls the synchronous contract method on a
/// thread-pool task, then hands the result to the UI thread through the WPF dispatcher, so the
/// Completed event is always raised on the UI thread. Handlers can touch controls directly, but
/// they must not block waiting for another call made the same way, or the dispatcher queue stalls.
/// </summary>
public void GetCommoditySpecificBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
    // Task.Factory.StartNew uses the default scheduler, so the service call never runs on the UI
    // thread. The returned Task is not kept, so the caller has no handle to wait on or cancel. The
    // Completed event is the only way the result comes back.
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            // Casting this to the MasterService contract routes the call through the ClientBase
            // channel of this same instance. All requests started from one instance share that
            // channel and run concurrently on it.
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // The main and sub strings and the option type are passed through unchanged. p_Error
            // travels as a plain input value, so nothing the service writes into it reaches the
            // caller.
            object retVal = client.GetCommoditySpecificBrowse(tcMainstring, tcSubstring, tcOptionType, p_Error);
            // BeginInvoke only queues the delegate and returns at once. The task finishes before
            // the UI thread raises the event, and if several requests finish close together their
            // events run in the order the dispatcher received them.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                // _Exception is one field shared by every wrapper in this class. This check
                // reports whatever error is stored at the moment the callback runs. That may have
                // been stored by a different request on another task, and in that case this
                // request's own result is not delivered.
                if (_Exception != null) {
                    // 通用请求错误处理 runs on the UI thread. The field is cleared only after it returns,
                    // so an error stored meanwhile by another task is cleared along with it.
                    通用请求错误处理(_Exception);
                    // Clearing the field here makes each stored error reported once. A later
                    // callback then delivers its own result.
                    _Exception = null;
                }
                else {
                    // The arguments follow the generated event-args shape: results array, error,
                    // cancelled flag, user state. Error is always null and cancelled always false
                    // here, because failures go through 通用请求错误处理 rather than through the event.
                    var e = new getCommoditySpecificBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    // The event is raised with this client as sender. userState comes back
                    // unchanged, so a caller that runs several requests of the same kind at once
                    // can tell the replies apart by it.
                    this.GetCommoditySpecificBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            // When the service call throws, BeginInvoke above is never reached. This request then
            // raises no Completed event, and the stored error stays in the field until some later
            // callback on this client checks it.
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Fetches the extra detail data that the commodity-specific screen needs. It takes no
        /// arguments apart from the user state that is passed back.
        /// </summary>
        public void GetCommoditySpecificExtraDetailAsync(object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // The result is typed as modCommoditySpecificExtraDetails, but it still travels to the
            // handler boxed inside the results array.
            Model.modCommoditySpecificExtraDetails retVal = client.GetCommoditySpecificExtraDetail();
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCommoditySpecificExtraDetailCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCommoditySpecificExtraDetailCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Sends one commodity-specific record to the service. UserAction is passed through as
        /// given, and the wrapper does not check it against any set of values.
        /// </summary>
        public void GetCommoditySpecificUpdateAsync(Model.CommoditySpecificParam vCommoditySpecificParam, string UserAction, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // The parameter object is captured by the task and serialized only when the call runs.
            // Changes the caller makes to it right after this method returns can still reach the
            // service.
            object retVal = client.GetCommoditySpecificUpdate(
                 vCommoditySpecificParam,  UserAction);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCommoditySpecificUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCommoditySpecificUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Requests liquidation letter details for the given start date and letter name. Note that
        /// tcUserState is a service argument, while userState is only the local token handed back
        /// to the handler.
        /// </summary>
        public void GetLiqLetterExtraDetailsAsync(System.DateTime tdStartDate, string tcLetterName, string tcUserState, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // tdStartDate is a value type and is copied into the closure. Unlike the
            // reference-type parameters, later changes to the caller's variable cannot affect the
            // request.
            Model.getSetLiquidationExtraDetails retVal = client.GetLiqLetterExtraDetails(
                 tdStartDate,  tcLetterName,  tcUserState);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getLiqLetterExtraDetailsCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetLiqLetterExtraDetailsCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Takes no arguments. The returned modCodeChangeParam is delivered to the handler as the
        /// single element of the results array.
        /// </summary>
        public void GetCodeChangeConstraintsAsync(object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            Model.modCodeChangeParam retVal = client.GetCodeChangeConstraints();
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCodeChangeConstraintsCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCodeChangeConstraintsCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// OptionName is forwarded as the second contract argument. The caller must pass the same
        /// value the service expects for the kind of code change being made.
        /// </summary>
        public void GetCodeChangeUpdateAsync(Model.ModClientCodeChange vCodeChangeParam, string OptionName, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // vCodeChangeParam is captured by reference for the same reason as in the other update
            // wrappers. Do not reuse or clear it until the Completed event has fired.
            object retVal = client.GetCodeChangeUpdate(
                 vCodeChangeParam,  OptionName);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCodeChangeUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCodeChangeUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The record-paging wrappers share one argument set: a nullable record number, an
        /// all-records flag and a search flag, then filter codes. A null vRecordnumber is passed to
        /// the service as null rather than as zero.
        /// </summary>
        public void GetScripChgsExceptionAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcExchCode, string lcScripCode, System.DateTime ldStart_date, string tcOptionType, string tcOption, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // The argument order must match the contract exactly: exchange code comes before scrip
            // code, and the start date comes before the two option strings. Swapping adjacent
            // strings still compiles and would silently send wrong filters.
            object retVal = client.GetScripChgsException(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcExchCode,  lcScripCode,  ldStart_date,  tcOptionType,  tcOption);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getScripChgsExceptionCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetScripChgsExceptionCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Searches scrip charge exceptions. The search string and the sub-string go through
        /// unchanged, so empty strings reach the service as empty, not null.
        /// </summary>
        public void SearchScripChgsExceptionAsync(string lcSearchstring, string lcSubString, string tcOption, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.SearchScripChgsException(
                 lcSearchstring,  lcSubString,  tcOption);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new searchScripChgsExceptionCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.SearchScripChgsExceptionCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// tcOption is passed alongside UserAction, so the same parameter object can be applied
        /// under different options.
        /// </summary>
        public void GetScripChgsExceptionUpdateAsync(Model.ScripChgsExceptionParam vScripChgsExceptionParam, string UserAction, string tcOption, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetScripChgsExceptionUpdate(
                 vScripChgsExceptionParam,  UserAction,  tcOption);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getScripChgsExceptionUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetScripChgsExceptionUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// lcChargeCode and lcOptionType are the two filters after the paging flags. Their order
        /// must match the contract, because both are strings.
        /// </summary>
        public void GetPostingAccountAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcChargeCode, string lcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetPostingAccount(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcChargeCode,  lcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getPostingAccountCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetPostingAccountCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The paging view for the cash company master. It has the same argument shape as the setup
        /// accounts view.
        /// </summary>
        public void GetCashCompanyMasterViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetCashCompanyMasterView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode,  tcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCashCompanyMasterViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCashCompanyMasterViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Loads cash company master details, typed getCashCompanyMasterDetails.
        /// </summary>
        public void GetCashCompanyMasterDetailsAsync(object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            Model.getCashCompanyMasterDetails retVal = client.GetCashCompanyMasterDetails();
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCashCompanyMasterDetailsCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCashCompanyMasterDetailsCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Export with a sort key and two ranges, start to end code and start to end name. All four
        /// range bounds are strings and sit next to each other, so their order in the call must
        /// match the contract.
        /// </summary>
        public void GetDosCashCompanyMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDosCashCompanyMaster(
                 lcMainString,  tcfilename,  tncopies,  tnFileType,  tcFirmname,  tcOrderBy,  lcStartCode,  lcEndCode,  lcStartName,  lcEndName);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDosCashCompanyMasterCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDosCashCompanyMasterCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Searches the cash company master using the search and sub-string arguments.
        /// </summary>
        public void SearchCashCompanyMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.SearchCashCompanyMaster(
                 lcSearchstring,  lcSubString);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new searchCashCompanyMasterCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.SearchCashCompanyMasterCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Sends one cash company master record under UserAction.
        /// </summary>
        public void GetCashCompanyMasterUpdateAsync(Model.CashCompanyMasterParam vCashCompanyMasterParam, string UserAction, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetCashCompanyMasterUpdate(
                 vCashCompanyMasterParam,  UserAction);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCashCompanyMasterUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCashCompanyMasterUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// lcDevice and lcCalledFor come after the code filter and the option type. All seven
        /// arguments are positional, and the last four are strings.
        /// </summary>
        public void GetNormalBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetNormalBrokerageView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode,  lcDevice,  lcOptionType,  lcCalledFor);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getNormalBrokerageViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetNormalBrokerageViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// tcOptionType travels with the update, so the same record can be applied under different
        /// option types.
        /// </summary>
        public void GetNormalBrokerageUpdateAsync(Model.NormalBrokerageParam vNormalBrokerageParam, string UserAction, string tcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetNormalBrokerageUpdate(
                 vNormalBrokerageParam,  UserAction,  tcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getNormalBrokerageUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetNormalBrokerageUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// tnAngelSelection is an int passed first, by value, and it is not range-checked here.
        /// p_Error is input-only, as in the other browse calls.
        /// </summary>
        public void GetNormalBrokerageBrowseAsync(int tnAngelSelection, string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, string p_Error, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetNormalBrokerageBrowse(
                 tnAngelSelection,  tcMainstring,  tcSubstring,  tcOptionType,  tcCalledFor,  p_Error);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getNormalBrokerageBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetNormalBrokerageBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The only wrapper here whose contract method has an out parameter. Its Completed event
        /// carries two results instead of one.
        /// </summary>
        public void GetDosNormalBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            // p_OutputType is declared before the call so that the out argument has storage. The
            // closure below then captures the value the service wrote.
            string p_OutputType;
            // The out argument comes first in the contract signature, before all the inputs.
            object retVal = client.GetDosNormalBrokerage(out p_OutputType,
                 tcMainstring,  tcfilename,  tncopies,  tnFileType,  tcStartCode,  tcEndCode,  tcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    // The results array holds the export result at index 0 and the output type at
                    // index 1. The synchronous overload below builds its array in the same order.
                    var e = new getDosNormalBrokerageCompletedEventArgs(new object[] {retVal, p_OutputType}, null, false, userState);
                    this.GetDosNormalBrokerageCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Same inputs and the same Completed event as the async wrapper, but the work runs on the
        /// calling thread. Called from the UI thread, it blocks the UI until the service or
        /// business layer returns.
        /// </summary>
        public void GetDosNormalBrokerage(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
        // Starts as null, so if the call throws, mResult is still null when it reaches the
        // dispatcher step.
        object mResult = null;
        // Starts as an empty string because the business-layer call takes it by ref, and a ref
        // argument must be assigned before the call.
        string p_OutputType = string.Empty;
        try {
            // With TwoTier set, the export runs in-process through bllNormalBrokerage for the
            // current user, and no service channel is used.
            if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                // This path creates a separate client from ServiceFactory instead of using this
                // instance's channel, so it does not share state with the async wrappers' channel.
                FenraTo.MasterProxy.MasterService client = ServiceFactory.CreateMasterClient();
                mResult = client.GetDosNormalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
            }
        } catch (Exception ex) {
            // Unlike the task-based wrappers, the dispatcher step below runs even after a failure.
            // The error stored here is therefore reported by this method's own callback.
            _Exception = ex;
        }
        // Posted with BeginInvoke even though the work ran on the caller's thread. The event is
        // raised later, after this method has returned, never from inside this call.
        System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
        {
            if (_Exception != null) {
                通用请求错误处理(_Exception);
                _Exception = null;
            }
            else {
                // Same array layout as the async export: the result first, the output type second.
                var e = new getDosNormalBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType }, null, false, userState);
                this.GetDosNormalBrokerageCompleted(this, e);
            }
        }));
}

        /// <summary>
        /// Has the same argument shape as the normal brokerage view: paging flags, code filter,
        /// device, option type and called-for.
        /// </summary>
        public void GetDeliveryBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDeliveryBrokerageView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode,  lcDevice,  lcOptionType,  lcCalledFor);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDeliveryBrokerageViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDeliveryBrokerageViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Browse for delivery brokerage. p_Error is sent as input only.
        /// </summary>
        public void GetDeliveryBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, string p_Error, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDeliveryBrokerageBrowse(
                 tcMainstring,  tcSubstring,  tcOptionType,  tcCalledFor,  p_Error);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDeliveryBrokerageBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDeliveryBrokerageBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The option type rides with the update, as in the normal brokerage update.
        /// </summary>
        public void GetDeliveryBrokerageUpdateAsync(Model.DeliveryBrokerageParam vDeliveryBrokerageParam, string UserAction, string lcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDeliveryBrokerageUpdate(
                 vDeliveryBrokerageParam,  UserAction,  lcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDeliveryBrokerageUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDeliveryBrokerageUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Export. Unlike the normal brokerage export, it has no output-type value, so its results
        /// array has a single element.
        /// </summary>
        public void GetDosDeliveryBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDosDeliveryBrokerage(
                 tcMainstring,  tcfilename,  tncopies,  tnFileType,  tcStartCode,  tcEndCode,  tcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDosDeliveryBrokerageCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDosDeliveryBrokerageCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The paging view for terminal brokerage, with tcOptionType last.
        /// </summary>
        public void GetTerminalBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetTerminalBrokerageView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode,  tcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getTerminalBrokerageViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetTerminalBrokerageViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Browse for terminal brokerage, with main string, sub-string, option type and p_Error.
        /// </summary>
        public void GetTerminalBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetTerminalBrokerageBrowse(
                 tcMainstring,  tcSubstring,  tcOptionType,  p_Error);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getTerminalBrokerageBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetTerminalBrokerageBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Sends one terminal brokerage record under UserAction.
        /// </summary>
        public void GetTerminalBrokerageUpdateAsync(Model.TerminalBrokerageParam vTerminalBrokerageParam, string UserAction, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetTerminalBrokerageUpdate(
                 vTerminalBrokerageParam,  UserAction);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getTerminalBrokerageUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetTerminalBrokerageUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Export with no option type argument. It takes the code range from tcStartCode to
        /// tcEndCode as given.
        /// </summary>
        public void GetDosTerminalBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDosTerminalBrokerage(
                 tcMainstring,  tcfilename,  tncopies,  tnFileType,  tcStartCode,  tcEndCode);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDosTerminalBrokerageCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDosTerminalBrokerageCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The lower-case name matches its contract member and its event, so keep all three names
        /// in step.
        /// </summary>
        public void getBSETranBasicDtlsAsync(object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            Model.getBSETransBasicDtls retVal = client.getBSETranBasicDtls();
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getBSETranBasicDtlsCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.getBSETranBasicDtlsCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Browse for the same data. p_Error is sent as input only.
        /// </summary>
        public void getBSETranBasicDtlsBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.getBSETranBasicDtlsBrowse(
                 tcMainstring,  tcSubstring,  tcOptionType,  p_Error);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getBSETranBasicDtlsBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.getBSETranBasicDtlsBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The paging view without an option type. The code filter is the last service argument.
        /// </summary>
        public void getBSETranBasicDtlsViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.getBSETranBasicDtlsView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getBSETranBasicDtlsViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.getBSETranBasicDtlsViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Sends a list of detail rows in one call, together with an option type and an exchange.
        /// The list is captured by reference until the task runs.
        /// </summary>
        public void getBSETranBasicDtlsCrudAsync(System.Collections.Generic.List<Model.getBSETransDtls> _BSETrnDtls, string tcOptionType, string tcExchange, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.getBSETranBasicDtlsCrud(
                 _BSETrnDtls,  tcOptionType,  tcExchange);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getBSETranBasicDtlsCrudCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.getBSETranBasicDtlsCrudCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The paging view for option writer brokerage, with no option type argument.
        /// </summary>
        public void GetOptionWriterBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetOptionWriterBrokerageView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getOptionWriterBrokerageViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetOptionWriterBrokerageViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Browse for option writer brokerage.
        /// </summary>
        public void GetOptionWriterBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetOptionWriterBrokerageBrowse(
                 tcMainstring,  tcSubstring,  tcOptionType,  p_Error);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getOptionWriterBrokerageBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetOptionWriterBrokerageBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Sends one option writer brokerage record under UserAction.
        /// </summary>
        public void GetOptionWriterBrokerageUpdateAsync(Model.OptionWriterBrokerageParam vOptionWriterBrokerageParam, string UserAction, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetOptionWriterBrokerageUpdate(
                 vOptionWriterBrokerageParam,  UserAction);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getOptionWriterBrokerageUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetOptionWriterBrokerageUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Export over the code range from tcStartCode to tcEndCode. The result is a single
        /// element.
        /// </summary>
        public void GetDosOptionWriterBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDosOptionWriterBrokerage(
                 tcMainstring,  tcfilename,  tncopies,  tnFileType,  tcStartCode,  tcEndCode);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDosOptionWriterBrokerageCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDosOptionWriterBrokerageCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// The paging view for carry-forward brokerage, with tcOptionType last.
        /// </summary>
        public void GetCarryForwardBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetCarryForwardBrokerageView(
                 vRecordnumber,  AllRecords,  SearchRecord,  lcOownCode,  tcOptionType);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCarryForwardBrokerageViewCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCarryForwardBrokerageViewCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Browse for carry-forward brokerage. p_Error is sent as input only.
        /// </summary>
        public void GetCarryForwardBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetCarryForwardBrokerageBrowse(
                 tcMainstring,  tcSubstring,  tcOptionType,  p_Error);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCarryForwardBrokerageBrowseCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCarryForwardBrokerageBrowseCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Sends one carry-forward brokerage record under UserAction.
        /// </summary>
        public void GetCarryForwardBrokerageUpdateAsync(Model.CarryForwardBrokerageParam vCarryForwardBrokerageParam, string UserAction, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetCarryForwardBrokerageUpdate(
                 vCarryForwardBrokerageParam,  UserAction);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getCarryForwardBrokerageUpdateCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetCarryForwardBrokerageUpdateCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}

        /// <summary>
        /// Export over a code range. It has the same argument set as the option writer and terminal
        /// exports.
        /// </summary>
        public void GetDosCarryForwardBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
    System.Threading.Tasks.Task.Factory.StartNew(delegate {
        try {
            FenraTo.MasterProxy.MasterService client = (FenraTo.MasterProxy.MasterService) this;
            object retVal = client.GetDosCarryForwardBrokerage(
                 tcMainstring,  tcfilename,  tncopies,  tnFileType,  tcStartCode,  tcEndCode);
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate
            {
                if (_Exception != null) {
                    通用请求错误处理(_Exception);
                    _Exception = null;
                }
                else {
                    var e = new getDosCarryForwardBrokerageCompletedEventArgs(new object[] {retVal}, null, false, userState);
                    this.GetDosCarryForwardBrokerageCompleted(this, e);
                }
            }));
        } catch (Exception ex) {
            _Exception = ex;
        }
    });
}
    }
}
