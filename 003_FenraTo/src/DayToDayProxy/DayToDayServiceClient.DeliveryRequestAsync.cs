/*
 * Starts calls to the day-to-day service from a WPF client without blocking the caller: each
 * method queues its work on a thread-pool task and returns void at once. Most methods send their
 * arguments over this client's own channel and raise no event; when the call throws, they rethrow
 * a FaultException that carries only the message. Five methods instead collect a result and out
 * values, from a client returned by ServiceFactory.CreateDayToDayClient or, in two of them when
 * TwoTier is set, from an in-process BLL object built with CurrentUserObj. Those five and
 * PoatoBenSaveAsync post a Completed event to the UI thread through the WPF Dispatcher, with any
 * failure as Error and the caller's userState.
 */
namespace FenraTo.DayToDayProxy
{
    using System.ServiceModel;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService 
    {
        /// <summary>
        /// Each Async method here queues the service call on a thread-pool task and returns at
        /// once, before the call has started. This one raises PoatoBenSaveCompleted when the call
        /// ends, with any failure in Error.
        /// </summary>
        public void PoatoBenSaveAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachineIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState = null)
        {
            // Two Async calls made one after another may reach the service in either order,
            // because each runs on its own task. A save that must follow a fetch has to be
            // sequenced by the caller.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // Holds the caught exception for the completion step below. It stays null when the
                // call returns normally, which is how a handler tells success from failure.
                System.Exception _Exception = null;
                try
                {
                    // The call uses the channel owned by this client. If the client is closed or
                    // aborted before the task runs, the call fails inside the task and the failure
                    // reaches the handler through Error.
                    base.Channel.PoatoBenSave(tcPoaxmlfile, tdPoadate, tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachineIP, tcEntryDoneAt, tdExecutiondate);
                }
                catch (System.Exception e)
                {
                    // The failure is stored rather than rethrown, so the task runs on and the
                    // completion step below still happens.
                    _Exception = e;
                }
                // BeginInvoke posts the handler to the UI thread and returns without waiting, so
                // handlers may touch WPF controls. Application.Current must be set, so this needs
                // a running WPF application.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is read when the posted action runs, so a handler must be attached
                    // by then. With none attached, the outcome is dropped.
                    if (this.PoatoBenSaveCompleted != null) {
                        // Cancelled is always false because the call offers no way to cancel.
                        // userState comes back unchanged, so a caller can tell overlapping calls
                        // apart.
                        this.PoatoBenSaveCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike PoatoBenSaveAsync, this does not use base.Channel. Each call asks
        /// ServiceFactory.CreateDayToDayClient for a client and calls RefreshStrikePrice on it.
        /// Most of the twelve filters are strings and two are bools, so a swapped argument would
        /// still compile.
        /// </summary>
        public void RefreshStrikePriceAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // These locals must be initialised because the lambda below captures them. mResult
                // stays null if the call throws, so a handler should check Error before reading
                // the values.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // RoleButton is filled through the out parameter and mResult from the return
                    // value. Both are read only after this statement ends.
                    mResult = ServiceFactory.CreateDayToDayClient().RefreshStrikePrice(out RoleButton, tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Posted to the UI thread in the same way as in PoatoBenSaveAsync.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.RefreshStrikePriceCompleted != null) {
                        // The args get an untyped object[] with the result first and RoleButton
                        // second. Swapping them would still compile, so keep that order.
                        this.RefreshStrikePriceCompleted(this, new RefreshStrikePriceCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The three doubles are the bonus multiplier, reduction value and havala rate. Their
        /// positions are not interchangeable, though the compiler would accept any order.
        /// </summary>
        public void SaveStrikePriceAsync(System.DateTime tdTransactiondate, string tXmlFilename, double tnBonusmultiplier, double tnReductionvalue, string tcExchangeOperation, double tnHavalarate, object userState = null)
        {
            // Raises no completion event and never uses userState. Nothing the service does is
            // reported back to the caller by this method.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // The six arguments go to the channel in the order they arrive. The doubles
                    // are passed as they are, with no range or NaN check.
                    base.Channel.SaveStrikePrice(tdTransactiondate, tXmlFilename, tnBonusmultiplier, tnReductionvalue, tcExchangeOperation, tnHavalarate);
                }
                catch (System.Exception e)
                {
                    // The new FaultException is built from the message only, so the original
                    // exception's type, inner exception and stack trace are not carried on. It is
                    // thrown inside the task and does not reach the code that called this method,
                    // which has already returned.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// mList is sent along with the filters; the client does not change it.
        /// </summary>
        public void getScripDemergerAsync(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcScripcode, string tcExchange, string tcBooktypecode, int tnSettlement, System.DateTime tdUptodt, bool tlMaincompanyclosure, bool tlPoastock, bool tlOnlyPOA, object userState = null)
        {
            // Follows the same pattern as SaveStrikePriceAsync: it calls this client's channel and
            // raises no event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // mList is captured by reference. Items the caller adds or removes before the
                    // task runs are part of what is sent.
                    base.Channel.getScripDemerger(mList, tcScripcode, tcExchange, tcBooktypecode, tnSettlement, tdUptodt, tlMaincompanyclosure, tlPoastock, tlOnlyPOA);
                }
                catch (System.Exception e)
                {
                    // Rethrows a message-only FaultException inside the task, as in
                    // SaveStrikePriceAsync.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This passes fourteen arguments, several of them DateTime and bool. tdUpdate, tdEntrydate
        /// and tdPOADate are distinct dates, and tlPoastock and tlOnlyPoastock are distinct flags,
        /// so keep each in its own position.
        /// </summary>
        public void getScripDemergerSaveAsync(System.DateTime tdUpdate, string tcExchcode, string tcBooktypecode, string tcTranBooktypecode, int tnSettlement, string tcScripcode, string tcXmlfile, int tnMaincompanyclose, string tcPOABooktypecode, bool tlPoastock, System.DateTime tdEntrydate, bool tlOnlyPoastock, int tnOpensettlement, System.DateTime tdPOADate, object userState = null)
        {
            // Queued on its own task like the fetch in getScripDemergerAsync, with no event to
            // show when it has finished.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // tnMaincompanyclose and tnOpensettlement are ints, and any int value is
                    // forwarded, not only 0 or 1.
                    base.Channel.getScripDemergerSave(tdUpdate, tcExchcode, tcBooktypecode, tcTranBooktypecode, tnSettlement, tcScripcode, tcXmlfile, tnMaincompanyclose, tcPOABooktypecode, tlPoastock, tdEntrydate, tlOnlyPoastock, tnOpensettlement, tdPOADate);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The start and end serial numbers are long, while tnEntireserialno is int. Values beyond
        /// the int range are carried only in the two long parameters.
        /// </summary>
        public void GetChangeExecdateDetAsync(string tcDepository, string tcExchangecode, int tnEntireserialno, long tnStartserialno, long tnEndserialno, System.DateTime tdOldExecutiondate, int tnOnlybentoclient, int tnPledgeinstruction, object userState = null)
        {
            // Fire-and-forget: the call runs on this client's channel and no event is raised.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // No check is made here that tnStartserialno is not greater than
                    // tnEndserialno. The values go out as given.
                    base.Channel.GetChangeExecdateDet(tcDepository, tcExchangecode, tnEntireserialno, tnStartserialno, tnEndserialno, tdOldExecutiondate, tnOnlybentoclient, tnPledgeinstruction);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tnPledgeinstruction is also taken by GetChangeExecdateDetAsync. A caller would normally
        /// pass the same value to both, but nothing here enforces it.
        /// </summary>
        public void SaveChangeExecDateAsync(System.DateTime tdNewExecutiondate, string FileName, int tnPledgeinstruction, string tcOptionType, string tcCurrentstatus, object userState = null)
        {
            // Raises no event, so the new execution date being saved is not confirmed to the
            // caller by this method.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // Only the FileName string is sent. No file is opened or checked on this side.
                    base.Channel.SaveChangeExecDate(tdNewExecutiondate, FileName, tnPledgeinstruction, tcOptionType, tcCurrentstatus);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// dStartdate and dEnddate are passed as given; the range is not checked or swapped on the
        /// client side.
        /// </summary>
        public void getDeleteStockTransferAsync(int nAngleselection, string cDematsettlementfilter, System.DateTime dStartdate, System.DateTime dEnddate, string cScripfilter, object userState = null)
        {
            // Fire-and-forget, like the other channel-only methods.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // nAngleselection and the two filter strings are forwarded as they are. An
                    // empty filter is sent as an empty string, not turned into null.
                    base.Channel.getDeleteStockTransfer(nAngleselection, cDematsettlementfilter, dStartdate, dEnddate, cScripfilter);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Sends only the XML file name and gives no completion signal.
        /// </summary>
        public void setDeleteStockTransferAsync(string cTradexmlfile, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // Uses this client's channel, so the client must still be open when the task
                    // runs.
                    base.Channel.setDeleteStockTransfer(cTradexmlfile);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The machine IP and the done-at text are forwarded unchanged alongside the XML file name.
        /// </summary>
        public void saveSEBIMtfOTPAsync(string cTradexmlfile, string tcMachineIP, string tcDoneAt, object userState = null)
        {
            // Fire-and-forget: userState is accepted but not used.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.saveSEBIMtfOTP(cTradexmlfile, tcMachineIP, tcDoneAt);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The execution date comes before the transaction date, and both are DateTime. Keep that
        /// order.
        /// </summary>
        public void SavePooltoPooltransferAsync(string tcXmlFilename, System.DateTime tdExecutiondate, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, string tcOptionType, object userState = null)
        {
            // Raises no event. The client, scrip and option codes after the two dates are all
            // strings, so their order matters as much as that of the dates.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SavePooltoPooltransfer(tcXmlFilename, tdExecutiondate, tdTransactionDate, tcClientCode, tcScripCode, tcOptionType);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Takes no filters. Like RefreshStrikePriceAsync, it calls a client from ServiceFactory
        /// and reports the result and RoleButton through getPledgeChargesDetailCompleted.
        /// </summary>
        public void getPledgeChargesDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // RoleButton comes back as an out value and mResult as the return value. Both
                    // are null if the call throws before returning.
                    mResult = ServiceFactory.CreateDayToDayClient().getPledgeChargesDetail(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPledgeChargesDetailCompleted != null) {
                        // The array holds the result first and RoleButton second, the same layout
                        // as in RefreshStrikePriceAsync.
                        this.getPledgeChargesDetailCompleted(this, new getPledgeChargesDetailCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The parameter type is shared with write-off processing; this method only forwards it.
        /// </summary>
        public void ExProcPldgeeChargesAsync(Model.WriteOffExProcParam vGetWriteOffExProcExeParm, object userState = null)
        {
            // Fire-and-forget on this client's channel.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // The parameter object is captured by reference. Changes made to it before the
                    // task runs are part of what is sent.
                    base.Channel.ExProcPldgeeCharges(vGetWriteOffExProcExeParm);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Raises no event, and no value from the call is kept or passed to the caller.
        /// </summary>
        public void getDepositoryAsync(string Dpcode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // Dpcode is forwarded with no null or empty check.
                    base.Channel.getDepository(Dpcode);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }

        /// <summary>
        /// The four flags are ints, not bools. They are passed in a fixed order: consider as
        /// settle, ignore institution, ignore sub-broker, ignore clients with zero.
        /// </summary>
        public void getSEBQtrlySummaryAsync(int tnConsiderassettle, int tnIgnoreinstitution, int tnIgnoreSubbroker, int tnIgnoreclientwithzero, object userState = null)
        {
            // Fire-and-forget on this client's channel.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // Because the flags are ints, any value is forwarded, for example 2 or -1, not
                    // only 0 and 1.
                    base.Channel.getSEBQtrlySummary(tnConsiderassettle, tnIgnoreinstitution, tnIgnoreSubbroker, tnIgnoreclientwithzero);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tcOption is the only argument and is forwarded with no check. No value from the call is
        /// kept.
        /// </summary>
        public void getTurnoverChargesDetailsAsync(string tcOption, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getTurnoverChargesDetails(tcOption);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Returns more values than any other method here: six out values plus the result. All are
        /// gathered on the worker and handed together to getTurnoChargesRefundDetailsCompleted.
        /// </summary>
        public void getTurnoChargesRefundDetailsAsync(Model.getTurnChargesRefund TurnChargesRefund, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Each target is initialised because the lambda below captures it. mResult stays
                // null if the call throws, so a handler should check Error before reading any
                // value.
                string tcOutputfile = default(string);
                Model.clsZipFile SaveFile = default(Model.clsZipFile);
                string jvSaveFileMsg = default(string);
                string jvFileSave = default(string);
                string dpFileSave = default(string);
                string CsvFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The model argument comes last, after the six out parameters.
                    // getProductFOBrokerageAsync sends the same model type.
                    mResult = ServiceFactory.CreateDayToDayClient().getTurnoChargesRefundDetails(out tcOutputfile, out SaveFile, out jvSaveFileMsg, out jvFileSave, out dpFileSave, out CsvFileName, TurnChargesRefund);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getTurnoChargesRefundDetailsCompleted != null) {
                        // The array order is mResult, tcOutputfile, SaveFile, jvSaveFileMsg,
                        // jvFileSave, dpFileSave, CsvFileName. The args receive it untyped, so a
                        // reordering here would still compile.
                        this.getTurnoChargesRefundDetailsCompleted(this, new getTurnoChargesRefundDetailsCompletedEventArgs(new object[] {
                                mResult, tcOutputfile, SaveFile, jvSaveFileMsg, jvFileSave, dpFileSave, CsvFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        
        /// <summary>
        /// Shares Model.getTurnChargesRefund with getTurnoChargesRefundDetailsAsync, but raises no
        /// event and passes nothing back.
        /// </summary>
        public void getProductFOBrokerageAsync(Model.getTurnChargesRefund TurnChargesRefund, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // The model object is captured by reference and is read when the task runs.
                    base.Channel.getProductFOBrokerage(TurnChargesRefund);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Takes only userState, which is not used. No value from the call is kept or passed to the
        /// caller.
        /// </summary>
        public void getBranchListAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getBranchList();
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }

        /// <summary>
        /// The client name goes first and the branch code second. Both are strings, so a swap would
        /// still compile.
        /// </summary>
        public void getClientListAsync(string ClientName, string BranchCode, object userState = null)
        {
            // Fire-and-forget on this client's channel.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getClientList(ClientName, BranchCode);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// When TwoTier is true, the lookup runs in-process through BLL.bllDeliveryRequest built
        /// with CurrentUserObj. Otherwise it goes through a client from ServiceFactory. Either way
        /// the same three values reach getClientCompleted.
        /// </summary>
        public void getClientAsync(string ClientCode, string BranchCode, string OptionCalled, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string ClientExistMessage = default(string);
                string TransDateCheck = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read on the worker thread when the task runs, not when this
                    // method is called. A change in between decides which path is taken.
                    if (TwoTier)
                        mResult = new BLL.bllDeliveryRequest(CurrentUserObj).getClient(out ClientExistMessage, out TransDateCheck, ClientCode, BranchCode, OptionCalled);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getClient(out ClientExistMessage, out TransDateCheck, ClientCode, BranchCode, OptionCalled);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientCompleted != null) {
                        // The values go in as result, ClientExistMessage second and TransDateCheck
                        // third. A handler must read them in that order.
                        this.getClientCompleted(this, new getClientCompletedEventArgs(new object[] {
                                mResult, ClientExistMessage, TransDateCheck}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fire-and-forget: no value from the call is kept or passed back.
        /// </summary>
        public void getDPCodesAsync(string ClientCode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // ClientCode is forwarded as given.
                    base.Channel.getDPCodes(ClientCode);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tnEntirerefno and tcReferencenumber are both forwarded. Their meaning is decided by the
        /// service, not here.
        /// </summary>
        public void getDeliveryRequestAsync(string ClientCode, System.DateTime transactiondate, string PanNumber, int tnEntirerefno, string tcReferencenumber, object userState = null)
        {
            // Fire-and-forget on this client's channel.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // transactiondate is sent with its time part. It is not trimmed to a date
                    // here.
                    base.Channel.getDeliveryRequest(ClientCode, transactiondate, PanNumber, tnEntirerefno, tcReferencenumber);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The byte array and the entity are sent as separate arguments. The array is read when the
        /// task runs, so it must not be overwritten before then.
        /// </summary>
        public void InsertUpdateDeliveryRequestAsync(byte[] deliveryParameter, Model.DeliveryRequestEntity deliveryRequest, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // deliveryRequest is also captured by reference, so the entity's fields as
                    // they stand when the task runs are what is sent.
                    base.Channel.InsertUpdateDeliveryRequest(deliveryParameter, deliveryRequest);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Fire-and-forget: the model object is read when the task runs, not when this method is
        /// called.
        /// </summary>
        public void getSecuritytoNBFCAsync(Model.ModNBFCtoSecurities nbfc, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getSecuritytoNBFC(nbfc);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Takes the same two paths as getClientAsync: BLL.bllShortageAllocation when TwoTier is
        /// set, otherwise a ServiceFactory client. Settlement is the only int among the filters.
        /// </summary>
        public void getInterMktShortAsync(string SettlementFilter, string Exchange, string BookType, int Settlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // As in getClientAsync, TwoTier is checked only when the task runs.
                    if (TwoTier)
                        mResult = new BLL.bllShortageAllocation(CurrentUserObj).getInterMktShort(out RoleButton, SettlementFilter, Exchange, BookType, Settlement);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getInterMktShort(out RoleButton, SettlementFilter, Exchange, BookType, Settlement);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getInterMktShortCompleted != null) {
                        // The result comes first and RoleButton second.
                        this.getInterMktShortCompleted(this, new getInterMktShortCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// This exports to FileName on the service side. Completion is not reported back, so the
        /// caller cannot tell when the file is ready.
        /// </summary>
        public void ExportIntMktShortAsync(string FileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // Only the name string is sent. No file is created or checked on this side.
                    base.Channel.ExportIntMktShort(FileName);
                }
                catch (System.Exception e)
                {
                    // Same message-only FaultException, thrown inside the task.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
    }
}
