namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <summary>
        /// Loads the exchange transaction basic details on a worker thread, then raises the
        /// completed event on the UI thread with the result and the permitted buttons, in that
        /// order.
        /// </summary>
        public void getBSETranBasicDtlsAsync(object userState) {
            // The whole call runs off the UI thread, so the window stays responsive while the
            // business layer or the service works. Nothing in this body may touch WPF controls
            // directly.
            System.Threading.Tasks.Task.Run(() => {
                // Any failure is kept here rather than rethrown, so the completed event is always
                // raised. On failure it carries this exception and a null result.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    // TwoTier picks the path. When it is true, the local business layer runs in
                    // this process as the current user. When it is false, the request goes to the
                    // remote service.
                    if ((TwoTier)) {
                        // The business layer fills RoleButtonArrey through the ref argument with
                        // the buttons this user may use.
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).getBSETranBasicDtls(ref this.RoleButtonArrey);
                        // The array is copied into a List<string> so the event receives the same
                        // type as on the service path, where RoleButton is filled directly.
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        // Each call takes its own client from the factory and does not reuse this
                        // instance.
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The generated service signature puts out parameters first, so the
                        // argument order differs from the business-layer call above.
                        mResult = client.getBSETranBasicDtls(out this.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // BeginInvoke queues the callback and does not wait. This worker finishes before
                // any handler runs. It needs a running WPF Application, because
                // Application.Current is null outside one.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber, the result is dropped without notice.
                    if ((this._getBSETranBasicDtlsOperationCompleted != null)) {
                        // The values go into the object array in this fixed order: result, then
                        // buttons. The cancelled flag is always false, and userState is passed
                        // back as given so the caller can match the reply to its request.
                        this._getBSETranBasicDtlsOperationCompleted(this, new getBSETranBasicDtlsCompletedEventArgs(new object[] {
                                    mResult, 
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Looks up exchange transaction details for the browse list. The browse text and option
        /// type go to the business layer or service unchanged. Only the result reaches the event.
        /// </summary>
        public void getBSETranBasicDtlsBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            // Declared outside the worker so both paths can pass it by ref. It starts as an empty
            // string.
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._getBSETranBasicDtlsBrowseOperationCompleted != null)) {
                        // Only the zip result is packed. On failure it is null and the exception
                        // is set.
                        this._getBSETranBasicDtlsBrowseOperationCompleted(this, new getBSETranBasicDtlsBrowseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Reads one page or all records of exchange transaction details. The event gets the
        /// result, the total record count and the permitted buttons, in that order.
        /// </summary>
        public void getBSETranBasicDtlsViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Stays 0 when the call throws, so a handler should check the exception before
                // trusting the count.
                int vCount = default(int);
                try {
                    if ((TwoTier)) {
                        // vRecordnumber may be null. It, AllRecords, SearchRecord and lcOownCode
                        // are passed through unchanged. vCount and the button array come back
                        // through ref.
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).getBSETranBasicDtlsView(vRecordnumber, AllRecords, ref vCount, SearchRecord, lcOownCode, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // Here the count and buttons come back as out parameters placed before the
                        // inputs. Their meaning matches the ref values on the local path.
                        mResult = client.getBSETranBasicDtlsView(out vCount, out this.RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._getBSETranBasicDtlsViewOperationCompleted != null)) {
                        // The order of result, count, then buttons must match what the
                        // completed-event args expect by position. The other view methods in this
                        // class use the same order.
                        this._getBSETranBasicDtlsViewOperationCompleted(this, new getBSETranBasicDtlsViewCompletedEventArgs(new object[] {
                                    mResult, 
                                    vCount, 
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Saves a list of exchange transaction detail rows for one option type and exchange. The
        /// single string it returns is passed to the event as is.
        /// </summary>
        public void getBSETranBasicDtlsCrudAsync(System.Collections.Generic.List<Model.getBSETransDtls> _BSETrnDtls, string tcOptionType, string tcExchange, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                // Stays null if the save throws.
                string mResult = default(string);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).getBSETranBasicDtlsCrud(_BSETrnDtls, tcOptionType, tcExchange);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.getBSETranBasicDtlsCrud(_BSETrnDtls, tcOptionType, tcExchange);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._getBSETranBasicDtlsCrudOperationCompleted != null)) {
                        this._getBSETranBasicDtlsCrudOperationCompleted(this, new getBSETranBasicDtlsCrudCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Option writer brokerage view. It has the same paging inputs and the same result, count
        /// and buttons order as the other view methods.
        /// </summary>
        public void GetOptionWriterBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                int vCount = default(int);
                try {
                    if ((TwoTier)) {
                        // The ref arguments fill vCount and RoleButtonArrey, which are then copied
                        // into RoleButton below.
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).GetOptionWriterBrokerageView(vRecordnumber, AllRecords, ref vCount, SearchRecord, lcOownCode, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The out parameters come first in the service signature. This differs
                        // from the business-layer argument order.
                        mResult = client.GetOptionWriterBrokerageView(out vCount, out this.RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetOptionWriterBrokerageViewOperationCompleted != null)) {
                        this._GetOptionWriterBrokerageViewOperationCompleted(this, new GetOptionWriterBrokerageViewCompletedEventArgs(new object[] {
                                    mResult, 
                                    vCount, 
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Browse list for option writer brokerage. The event gets only the zip result.
        /// </summary>
        public void GetOptionWriterBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // p_Error is passed by ref on both paths but is not included in the
                        // completed event.
                        mResult = client.GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetOptionWriterBrokerageBrowseOperationCompleted != null)) {
                        this._GetOptionWriterBrokerageBrowseOperationCompleted(this, new GetOptionWriterBrokerageBrowseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Adds, changes or deletes an option writer brokerage record. UserAction is passed through
        /// unchanged, and the returned string goes to the event.
        /// </summary>
        public void GetOptionWriterBrokerageUpdateAsync(Model.OptionWriterBrokerageParam vOptionWriterBrokerageParam, string UserAction, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                string mResult = default(string);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).GetOptionWriterBrokerageUpdate(vOptionWriterBrokerageParam, UserAction);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetOptionWriterBrokerageUpdate(vOptionWriterBrokerageParam, UserAction);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetOptionWriterBrokerageUpdateOperationCompleted != null)) {
                        this._GetOptionWriterBrokerageUpdateOperationCompleted(this, new GetOptionWriterBrokerageUpdateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Builds the option writer brokerage report output. The event gets the zip result and the
        /// output type string, in that order.
        /// </summary>
        public void GetDosOptionWriterBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Starts empty and stays empty if generation throws, so a handler should check the
                // exception before using it.
                string p_OutputType = string.Empty;
                try {
                    if ((TwoTier)) {
                        // The output type comes back by ref locally and as the first out parameter
                        // on the service path.
                        mResult = new BLL.bllOptionWriterBrokerage(this.CurrentUserObj).GetDosOptionWriterBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, ref p_OutputType);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetDosOptionWriterBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetDosOptionWriterBrokerageOperationCompleted != null)) {
                        // The zip result comes first and p_OutputType second. Handlers read them
                        // in that order.
                        this._GetDosOptionWriterBrokerageOperationCompleted(this, new GetDosOptionWriterBrokerageCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Carry-forward brokerage view. It adds tcOptionType to the usual paging inputs and raises
        /// the result, count and buttons.
        /// </summary>
        public void GetCarryForwardBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        // Uses the carry-forward business class, not the option writer one. The
                        // ref count and button array are filled as in the other view methods.
                        mResult = new BLL.bllCarryForwardBrokerage(this.CurrentUserObj).GetCarryForwardBrokerageView(vRecordnumber, AllRecords, ref vCount, SearchRecord, lcOownCode, tcOptionType, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // Here the out parameters lead and tcOptionType comes last, matching the
                        // service signature.
                        mResult = client.GetCarryForwardBrokerageView(out vCount, out this.RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetCarryForwardBrokerageViewOperationCompleted != null)) {
                        this._GetCarryForwardBrokerageViewOperationCompleted(this, new GetCarryForwardBrokerageViewCompletedEventArgs(new object[] {
                                    mResult, 
                                    vCount, 
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Browse list for carry-forward brokerage. The event gets only the zip result.
        /// </summary>
        public void GetCarryForwardBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllCarryForwardBrokerage(this.CurrentUserObj).GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetCarryForwardBrokerageBrowseOperationCompleted != null)) {
                        this._GetCarryForwardBrokerageBrowseOperationCompleted(this, new GetCarryForwardBrokerageBrowseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Saves a carry-forward brokerage record for the given UserAction. The returned string
        /// goes to the event.
        /// </summary>
        public void GetCarryForwardBrokerageUpdateAsync(Model.CarryForwardBrokerageParam vCarryForwardBrokerageParam, string UserAction, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                string mResult = default(string);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllCarryForwardBrokerage(this.CurrentUserObj).GetCarryForwardBrokerageUpdate(vCarryForwardBrokerageParam, UserAction);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetCarryForwardBrokerageUpdate(vCarryForwardBrokerageParam, UserAction);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetCarryForwardBrokerageUpdateOperationCompleted != null)) {
                        this._GetCarryForwardBrokerageUpdateOperationCompleted(this, new GetCarryForwardBrokerageUpdateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Builds the carry-forward brokerage report output. The event gets the zip result and the
        /// output type, in that order.
        /// </summary>
        public void GetDosCarryForwardBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                string p_OutputType = string.Empty;
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllCarryForwardBrokerage(this.CurrentUserObj).GetDosCarryForwardBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, ref p_OutputType);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetDosCarryForwardBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetDosCarryForwardBrokerageOperationCompleted != null)) {
                        this._GetDosCarryForwardBrokerageOperationCompleted(this, new GetDosCarryForwardBrokerageCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Turnover brokerage view. It takes lcDevice and tcOptionType besides the paging inputs.
        /// The event gets the result, count and buttons.
        /// </summary>
        public void GetTurnoverBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        // The turnover business class takes lcDevice before tcOptionType. The
                        // service call below uses the same relative order after its out
                        // parameters.
                        mResult = new BLL.bllTurnOverBrokerage(this.CurrentUserObj).GetTurnoverBrokerageView(vRecordnumber, AllRecords, ref vCount, SearchRecord, lcOownCode, lcDevice, tcOptionType, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetTurnoverBrokerageView(out vCount, out this.RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetTurnoverBrokerageViewOperationCompleted != null)) {
                        this._GetTurnoverBrokerageViewOperationCompleted(this, new GetTurnoverBrokerageViewCompletedEventArgs(new object[] {
                                    mResult,
                                    vCount,
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Turnover browse list. tcOptionSelected is an extra filter here that the other browse
        /// methods do not take.
        /// </summary>
        public void GetTurnOverBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, object userState) {
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllTurnOverBrokerage(this.CurrentUserObj).GetTurnOverBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcOptionSelected, ref p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetTurnOverBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcOptionSelected, ref p_Error);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetTurnOverBrokerageBrowseOperationCompleted != null)) {
                        this._GetTurnOverBrokerageBrowseOperationCompleted(this, new GetTurnOverBrokerageBrowseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Saves a turnover brokerage record. tcOptionType is sent along with UserAction, and the
        /// returned string goes to the event.
        /// </summary>
        public void GetTurnOverBrokerageUpdateAsync(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                string mResult = default(string);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllTurnOverBrokerage(this.CurrentUserObj).GetTurnOverBrokerageUpdate(vTurnOverBrokerageMasterParam, UserAction, tcOptionType);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetTurnOverBrokerageUpdate(vTurnOverBrokerageMasterParam, UserAction, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetTurnOverBrokerageUpdateOperationCompleted != null)) {
                        this._GetTurnOverBrokerageUpdateOperationCompleted(this, new GetTurnOverBrokerageUpdateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Builds the turnover brokerage report output. tcOptionType is the last input. The event
        /// gets the zip result and the output type.
        /// </summary>
        public void GetDosTurnOverBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                string p_OutputType = string.Empty;
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllTurnOverBrokerage(this.CurrentUserObj).GetDosTurnOverBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType, ref p_OutputType);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetDosTurnOverBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetDosTurnOverBrokerageOperationCompleted != null)) {
                        this._GetDosTurnOverBrokerageOperationCompleted(this, new GetDosTurnOverBrokerageCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Client-scrip brokerage view. It is filtered by lcOownCode, lcScripCode and tcOptionType.
        /// The event gets the result, count and buttons.
        /// </summary>
        public void GetClientScripBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        // The local business method is named GetClientScripView, while the service
                        // method is GetClientScripBrokerageView. Both return the same three
                        // values.
                        mResult = new BLL.bllClientScripBrokerage(this.CurrentUserObj).GetClientScripView(vRecordnumber, AllRecords, ref vCount, SearchRecord, lcOownCode, lcScripCode, tcOptionType, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetClientScripBrokerageView(out vCount, out this.RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcScripCode, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetClientScripBrokerageViewOperationCompleted != null)) {
                        this._GetClientScripBrokerageViewOperationCompleted(this, new GetClientScripBrokerageViewCompletedEventArgs(new object[] {
                                    mResult,
                                    vCount,
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Client-scrip brokerage browse list. The event gets only the zip result.
        /// </summary>
        public void GetClientScripBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) {
                        mResult = new BLL.bllClientScripBrokerage(this.CurrentUserObj).GetClientScripBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetClientScripBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this._GetClientScripBrokerageBrowseOperationCompleted != null)) {
                        this._GetClientScripBrokerageBrowseOperationCompleted(this, new GetClientScripBrokerageBrowseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
