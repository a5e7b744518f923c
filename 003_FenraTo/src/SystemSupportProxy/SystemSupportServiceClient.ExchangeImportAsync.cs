/*
 * Gives the system-support client event-based asynchronous operations that either run the business
 * layer in-process or call the remote service, depending on TwoTier. Each XxxAsync method queues a
 * work item on the application's dispatcher. That item picks the path, calls it synchronously with
 * the given arguments, and captures any exception instead of letting it escape. It then queues a
 * second item that raises the matching XxxCompleted event with the results in an object array, the
 * captured exception, a Cancelled flag of false, and the caller's userState. The OnXxxCompleted
 * methods forward an InvokeAsyncCompletedEventArgs state object to the same events, and TwoTier,
 * CurrentUserObj and the events are read when the queued item runs, not when the method is called.
 */
namespace FenraTo.SystemSupportProxy {


    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<FenraTo.SystemSupportProxy.SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService {

        /// <summary>
        /// Turns an InvokeAsyncCompletedEventArgs state object into the typed
        /// ImportExchangeCompletedEventArgs and raises ImportExchangeCompleted, passing Results,
        /// Error, Cancelled and UserState through unchanged; the cast throws InvalidCastException
        /// if state is any other type.
        /// </summary>
        private void OnImportExchangeCompleted(object state) {
            // With no subscriber the state is ignored, so nothing is cast and no event args are
            // built.
            if ((this.ImportExchangeCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ImportExchangeCompleted(this, new ImportExchangeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Returns at once; the import runs later in a dispatcher work item, and its outcome
        /// arrives only through ImportExchangeCompleted. lstExch is captured by reference, so
        /// changes the caller makes to the list before the item runs are seen by the import.
        /// </summary>
        public void ImportExchangeAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, object userState = null) {
            // Queues onto the WPF application's dispatcher, so the work runs on the thread that
            // owns that dispatcher rather than on a pool thread, and Application.Current must
            // exist when this is called. The empty object array passes no arguments to the
            // parameterless delegate.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                // Both locals start as null so the completion event can always be raised: on
                // failure Error carries the exception and the result stays null, and on success
                // Error is null.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier chooses the in-process business layer, built with CurrentUserObj,
                    // over a service call. The business layer's out error message is declared
                    // inline and goes nowhere, so only a thrown exception reaches subscribers as
                    // an error. The remote branch calls the synchronous operation on a new client
                    // from ServiceFactory, not on this instance.
                    if (TwoTier) { mResult = new global::BLL.bllImportExchange(CurrentUserObj).ImportExchange(lstExch, OptionName, out string stErrorMsg); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.ImportExchange(lstExch, OptionName); };
                } catch (System.Exception e) { _Exception = e; }
                // Raising is queued as a separate dispatcher item after the call returns or fails,
                // so handlers run only once the work item has finished. The handler null check
                // happens at that point, so a subscriber added after ImportExchangeAsync was
                // called but before this item runs is still notified.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // Results is a one-element array holding the zip-file result at index 0;
                    // Cancelled is always false because this path offers no cancellation.
                    if (ImportExchangeCompleted != null) ImportExchangeCompleted(this, new ImportExchangeCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Same forwarding as OnImportExchangeCompleted, but for the close-out date event; the
        /// Results array is handed over as received, so its layout must match what
        /// getCloseOutTranDateCompletedEventArgs reads.
        /// </summary>
        private void OngetCloseOutTranDateCompleted(object state) {
            if ((this.getCloseOutTranDateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.getCloseOutTranDateCompleted(this, new getCloseOutTranDateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Produces two outputs, a zip-file result and a settlement list, and delivers both in one
        /// getCloseOutTranDateCompleted event.
        /// </summary>
        public void getCloseOutTranDateAsync(System.DateTime tdTransactiondate, string OptionName, object userState = null) {
            // Items posted at the same default priority run in posting order. If this method and
            // ImportExchangeAsync are called back to back, the order is both work items first,
            // then the two completion items, because each completion is queued only while its work
            // item runs.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Filled through the out parameter of either call; it stays null if the call
                // throws before assigning it, and the event is still raised with that value.
                System.Collections.Generic.List<Model.ModSettleExchMast> _clientList = null;
                try {
                    // The out list is the last argument to the business layer but the first to the
                    // service client; keep these positions in step if either signature changes.
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).getCloseOutTranDate(tdTransactiondate, OptionName, out _clientList); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getCloseOutTranDate(out _clientList, tdTransactiondate, OptionName); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // Results holds two elements in a fixed order: index 0 is the zip-file result
                    // and index 1 the settlement list, so a handler reading Results[1] gets
                    // _clientList.
                    if (getCloseOutTranDateCompleted != null) getCloseOutTranDateCompleted(this, new getCloseOutTranDateCompletedEventArgs(new object[] {mResult, _clientList}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// SendOrPostCallback takes a single object argument, the shape OnImportExchangeCompleted
        /// matches.
        /// </summary>
        private System.Threading.SendOrPostCallback OnImportExchangeCompletedDelegate;

        /// <summary>
        /// Same SendOrPostCallback shape, matched by OngetCloseOutTranDateCompleted.
        /// </summary>
        private System.Threading.SendOrPostCallback OngetCloseOutTranDateCompletedDelegate;

        /// <summary>
        /// Unlike most wrappers here, the result is a list of zip files, so Results[0] holds a List
        /// of clsZipFile or null on failure; the input list is passed as is to whichever path runs.
        /// </summary>
        public void focloseoutAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listFoclose, System.DateTime Dtransaction, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                try {
                    // Both paths take the list and transaction date in the same order.
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).focloseout(_listFoclose, Dtransaction); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.focloseout(_listFoclose, Dtransaction); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (focloseoutCompleted != null) focloseoutCompleted(this, new focloseoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Forwards a completed-call state to focloseoutCompleted with Results, Error, Cancelled
        /// and UserState unchanged, doing nothing when no handler is attached.
        /// </summary>
        private void OnfocloseoutCompleted(object state) {
            if ((this.focloseoutCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.focloseoutCompleted(this, new focloseoutCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Has the SendOrPostCallback shape, which OnfocloseoutCompleted matches.
        /// </summary>
        private System.Threading.SendOrPostCallback OnfocloseoutCompletedDelegate;

        /// <summary>
        /// Routes to the master-file-transmission business class rather than the import-exchange
        /// one; the single parameter object is passed as is on both paths.
        /// </summary>
        public void GetMasterFileTransmissionUpdateAsync(Model.MasterFileTransmissionPara vMasterFileTransmissionPara, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.bllMasterFileTransmission(CurrentUserObj).GetMasterFileTransmissionUpdate(vMasterFileTransmissionPara); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.GetMasterFileTransmissionUpdate(vMasterFileTransmissionPara); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (GetMasterFileTransmissionUpdateCompleted != null) GetMasterFileTransmissionUpdateCompleted(this, new GetMasterFileTransmissionUpdateCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Forwarding counterpart for GetMasterFileTransmissionUpdateCompleted; raises nothing when
        /// no handler is attached.
        /// </summary>
        private void OnGetMasterFileTransmissionUpdateCompleted(object state) {
            if ((this.GetMasterFileTransmissionUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetMasterFileTransmissionUpdateCompleted(this, new GetMasterFileTransmissionUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        private System.Threading.SendOrPostCallback OnGetMasterFileTransmissionUpdateCompletedDelegate;

        /// <summary>
        /// Takes no inputs besides userState. The in-process method is named
        /// getOperatorWiseProfileSetting while the service operation is
        /// GetOperatorWiseProfileSettings, so a rename must touch both calls.
        /// </summary>
        public void GetOperatorWiseProfileSettingsAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // The business class is constructed fresh per call with CurrentUserObj, so no
                    // business-layer instance is shared between calls.
                    if (TwoTier) { mResult = new BLL.bllOperaoterwiseProfileSetting(CurrentUserObj).getOperatorWiseProfileSetting(); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.GetOperatorWiseProfileSettings(); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (GetOperatorWiseProfileSettingsCompleted != null) GetOperatorWiseProfileSettingsCompleted(this, new GetOperatorWiseProfileSettingsCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Returns a string rather than a zip file, so Results[0] is a string, or null when the
        /// call threw.
        /// </summary>
        public void SaveOperatorWiseProfileSettingAsync(Model.ModOperatorWiseProfileSetting param, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    // Both this and GetOperatorWiseProfileSettingsAsync use the same business
                    // class, each creating its own instance.
                    if (TwoTier) { mResult = new BLL.bllOperaoterwiseProfileSetting(CurrentUserObj).SaveOperatorWiseProfileSetting(param); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.SaveOperatorWiseProfileSetting(param); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (SaveOperatorWiseProfileSettingCompleted != null) SaveOperatorWiseProfileSettingCompleted(this, new SaveOperatorWiseProfileSettingCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Raises GetOperatorWiseProfileSettingsCompleted from a state object, with the same cast
        /// and null-handler rules as the other forwarding methods.
        /// </summary>
        private void OnGetOperatorWiseProfileSettingsCompleted(object state) {
            if ((this.GetOperatorWiseProfileSettingsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetOperatorWiseProfileSettingsCompleted(this, new GetOperatorWiseProfileSettingsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        private System.Threading.SendOrPostCallback OnGetOperatorWiseProfileSettingsCompletedDelegate;

        /// <summary>
        /// Passes tcMainstring through untouched to either path; any parsing of it happens in the
        /// called layer.
        /// </summary>
        public void getProCliDtlsAsync(string tcMainstring, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new global::BLL.bllOperaoterwiseProfileSetting(CurrentUserObj).getProCliDtls(tcMainstring); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getProCliDtls(tcMainstring); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (getProCliDtlsCompleted != null) getProCliDtlsCompleted(this, new getProCliDtlsCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Synchronous counterpart of ServiceGetdatLandevexAsync: it runs on the caller's thread
        /// with no dispatcher hop and lets exceptions propagate to the caller instead of capturing
        /// them.
        /// </summary>
        public string ServiceGetdatLandevex(System.DateTime startdate, System.DateTime enddate, string option) {
            if (TwoTier) return new BLL.bllDalbedor(CurrentUserObj).bllGetData(startdate, enddate, option);
            // Reached only when TwoTier is false; each call gets its own new client rather than
            // using this instance.
            SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
            return client.ServiceGetdatLandevex(startdate, enddate, option);
        }

        /// <summary>
        /// Same work as ServiceGetdatLandevex, but queued on the dispatcher and reported through
        /// ServiceGetdatLandevexCompleted with any exception captured into Error.
        /// </summary>
        public void ServiceGetdatLandevexAsync(System.DateTime startdate, System.DateTime enddate, string option, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    // The in-process method is bllGetData on bllDalbedor; the three inputs keep
                    // the same order as the service operation.
                    if (TwoTier) { mResult = new BLL.bllDalbedor(CurrentUserObj).bllGetData(startdate, enddate, option); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.ServiceGetdatLandevex(startdate, enddate, option); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (ServiceGetdatLandevexCompleted != null) ServiceGetdatLandevexCompleted(this, new ServiceGetdatLandevexCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Raises getProCliDtlsCompleted from a state object, with the same cast and null-handler
        /// rules as the other forwarding methods.
        /// </summary>
        private void OngetProCliDtlsCompleted(object state) {
            if ((this.getProCliDtlsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.getProCliDtlsCompleted(this, new getProCliDtlsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        private System.Threading.SendOrPostCallback OngetProCliDtlsCompletedDelegate;

        /// <summary>
        /// The business method is the plural getExchangeBooktypeDetails while the service operation
        /// is the singular getExchangeBooktypeDetail.
        /// </summary>
        public void getExchangeBooktypeDetailAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new global::BLL.bllMutualTradesUpload(CurrentUserObj).getExchangeBooktypeDetails(); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getExchangeBooktypeDetail(); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (getExchangeBooktypeDetailCompleted != null) getExchangeBooktypeDetailCompleted(this, new getExchangeBooktypeDetailCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// All seven inputs reach both paths in the same order; lnProvisiontrade and
        /// lnallotmenttrade are plain ints passed through with no checks in this method.
        /// </summary>
        public void getMutualTradesAsync(string tcFirmnumber, System.Collections.Generic.List<Model.getSettlementMaster> _objSelectionDetail, System.DateTime ldTransactiondate, string tcImportFile, string tcRedmptionFile, int lnProvisiontrade, int lnallotmenttrade, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new global::BLL.bllMutualTradesUpload(CurrentUserObj).getMutualTrades(tcFirmnumber, _objSelectionDetail, ldTransactiondate, tcImportFile, tcRedmptionFile, lnProvisiontrade, lnallotmenttrade); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getMutualTrades(tcFirmnumber, _objSelectionDetail, ldTransactiondate, tcImportFile, tcRedmptionFile, lnProvisiontrade, lnallotmenttrade); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (getMutualTradesCompleted != null) getMutualTradesCompleted(this, new getMutualTradesCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// The byte array is passed by reference, so the caller should leave it unchanged until the
        /// queued item has run, or the changed bytes are what get sent.
        /// </summary>
        public void getRecReqMISAsync(byte[] _RecMIS, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new global::BLL.BLLPaymentImport(CurrentUserObj).getRecReqMIS(_RecMIS); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getRecReqMIS(_RecMIS); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (getRecReqMISCompleted != null) getRecReqMISCompleted(this, new getRecReqMISCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// As with ImportExchangeAsync, the in-process call's error-message out value is dropped
        /// and only exceptions reach the event's Error.
        /// </summary>
        public void ImportIlliquidAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime dtTransaction, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).ImportIlliquid(lstExch, OptionName, dtTransaction, out string stErrorMsg);}
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.ImportIlliquid(lstExch, OptionName, dtTransaction); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (ImportIlliquidCompleted != null) ImportIlliquidCompleted(this, new ImportIlliquidCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Here the transaction date comes before the list on both paths, the reverse of
        /// ImportIlliquidAsync.
        /// </summary>
        public void ImportBenTransctionAsync(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).ImportBenTransction(tdTransDate, lstExch); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.ImportBenTransction(tdTransDate, lstExch); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (ImportBenTransctionCompleted != null) ImportBenTransctionCompleted(this, new ImportBenTransctionCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Business and service names differ, GetExchangeDetails versus GetExchDet, though both
        /// take only OptionName.
        /// </summary>
        public void GetExchDetAsync(string OptionName, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new global::BLL.bllImportExchange(CurrentUserObj).GetExchangeDetails(OptionName); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.GetExchDet(OptionName); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (GetExchDetCompleted != null) GetExchDetCompleted(this, new GetExchDetCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Mirrors ImportExchangeAsync: the same list and option inputs, and the same dropped out
        /// message on the in-process path.
        /// </summary>
        public void ImportNavDetailsAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).ImportNavDetails(lstExch, OptionName, out string stErrorMsg);}
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.ImportNavDetails(lstExch, OptionName); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (ImportNavDetailsCompleted != null) ImportNavDetailsCompleted(this, new ImportNavDetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// The date precedes OptionName here, unlike ImportIlliquidAsync where it follows the
        /// option; the two paths within this method share the order.
        /// </summary>
        public void ImportExposureMarginAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, System.DateTime tdTransactiondate, string OptionName, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).ImportExposureMargin(lstExch, tdTransactiondate, OptionName); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.ImportExposureMargin(lstExch, tdTransactiondate, OptionName); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (ImportExposureMarginCompleted != null) ImportExposureMarginCompleted(this, new ImportExposureMarginCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Ten inputs pass straight through in one fixed order on both paths. Most are strings, so
        /// swapping two of them in either call would still compile while sending values to the
        /// wrong parameters.
        /// </summary>
        public void prodCodeUpdateAsync(string lcExch, string lcGroupCode, string lcVallan, string lcOperation, string lcNewFile, int lnFileType, string OptionName, string lcmainfilename, string lcGroupName, System.DateTime tdTranDate, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.bllImportExchange(CurrentUserObj).prodCodeUpdate(lcExch, lcGroupCode, lcVallan, lcOperation, lcNewFile, lnFileType, OptionName, lcmainfilename, lcGroupName, tdTranDate); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.prodCodeUpdate(lcExch, lcGroupCode, lcVallan, lcOperation, lcNewFile, lnFileType, OptionName, lcmainfilename, lcGroupName, tdTranDate); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (prodCodeUpdateCompleted != null) prodCodeUpdateCompleted(this, new prodCodeUpdateCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Vallan is an int here, while prodCodeUpdateAsync takes lcVallan as a string; PrevSett is
        /// a double forwarded unchanged to either path.
        /// </summary>
        public void BFTransAsync(string Exch, string GroupCode, int Vallan, double PrevSett, int nMethodType, int UseIntCode, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { mResult = new global::BLL.bllImportExchange(CurrentUserObj).BFTrans(Exch, GroupCode, Vallan, PrevSett, nMethodType, UseIntCode); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.BFTrans(Exch, GroupCode, Vallan, PrevSett, nMethodType, UseIntCode); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (BFTransCompleted != null) BFTransCompleted(this, new BFTransCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Uses its own business class, BLLDematBal, and delivers a string result at Results[0].
        /// </summary>
        public void getDematBalAsync(string Exch, string grCode, System.DateTime startDate, int UseIntCode, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.BLLDematBal(CurrentUserObj).getDematBal(Exch, grCode, startDate, UseIntCode); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getDematBal(Exch, grCode, startDate, UseIntCode); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (getDematBalCompleted != null) getDematBalCompleted(this, new getDematBalCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// Uses BLLFinBalances in-process; AccCode, startDate and UseIntCode keep the same order on
        /// both paths.
        /// </summary>
        public void getFinBalAsync(string AccCode, System.DateTime startDate, int UseIntCode, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.BLLFinBalances(CurrentUserObj).getFinBal(AccCode, startDate, UseIntCode); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.getFinBal(AccCode, startDate, UseIntCode); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (getFinBalCompleted != null) getFinBalCompleted(this, new getFinBalCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }

        /// <summary>
        /// A single voucher-series string is the only input, and the string result is delivered at
        /// Results[0], or null when the call threw.
        /// </summary>
        public void UnRecoEntriesAsync(string VoucherSer, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { mResult = new BLL.BLLUnRecoEntries(CurrentUserObj).UnRecoEntries(VoucherSer); }
                    else { SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient(); mResult = client.UnRecoEntries(VoucherSer); };
                } catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (UnRecoEntriesCompleted != null) UnRecoEntriesCompleted(this, new UnRecoEntriesCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                }), new object[] { });
            }), new object[] { });
        }
    }
}
