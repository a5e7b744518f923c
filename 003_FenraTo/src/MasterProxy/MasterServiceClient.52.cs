namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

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
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
        /// Browse list for option writer brokerage. The event gets only the zip result.
        /// </summary>
        public void GetOptionWriterBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
        /// Browse list for carry-forward brokerage. The event gets only the zip result.
        /// </summary>
        public void GetCarryForwardBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            string p_Error = string.Empty;
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
        /// Turnover brokerage view. It takes lcDevice and tcOptionType besides the paging inputs.
        /// The event gets the result, count and buttons.
        /// </summary>
        public void GetTurnoverBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
        public void GetTurnOverBrokerageUpdateAsync(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                string mResult = default(string);
                try {
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
        public void GetDosTurnOverBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                string p_OutputType = string.Empty;
                try {
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
        public void GetClientScripBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Run(() => {
                System.Exception _Exception = null;
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
                    if ((TwoTier)) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
