/*
 * Runs a set of master-data operations off the UI thread and reports each outcome through a
 * matching Completed event. Each Async method starts a Task. Inside it, the method either calls a
 * business-logic object built with CurrentUserObj when TwoTier is true, or calls the same
 * operation on a client from ServiceFactory.CreateMasterClient. The result, any out values and any
 * caught exception are then posted to the WPF dispatcher, where the event is raised with cancelled
 * set to false and the caller's userState. The On...Completed methods rebuild the same events from
 * an InvokeAsyncCompletedEventArgs state object. Several details calls also write the shared
 * RoleButton and RoleButtonArrey fields of this instance.
 */
namespace FenraTo.MasterProxy {
    using System;
    using System.Collections.Generic;
    /// <remarks/>
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetSetupDividendReferenceMasterCompletedEventArgs> GetSetupDividendReferenceMasterCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetSetupDividendReferenceDetailsCompletedEventArgs> GetSetupDividendReferenceDetailsCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.SearchSetupDividendReferenceCompletedEventArgs> SearchSetupDividendReferenceCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetSetupDividendReferenceUpdateCompletedEventArgs> GetSetupDividendReferenceUpdateCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateDividendAgreementCompletedEventArgs> ValidateDividendAgreementCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateDividendReferenceRemovalCompletedEventArgs> ValidateDividendReferenceRemovalCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateExchangeRemovalCompletedEventArgs> ValidateExchangeRemovalCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateExchangeCsvDuplicateCompletedEventArgs> ValidateExchangeCsvDuplicateCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateBrokerageSettNoCompletedEventArgs> ValidateBrokerageSettNoCompleted;

        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> WebBrokerageServiceDeleCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.getWebPortalBrokOtherDtlsCompletedEventArgs> getWebPortalBrokOtherDtlsCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetWebPortalBrokerageParaUpdateCompletedEventArgs> GetWebPortalBrokerageParaUpdateCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetWebPortalBrokrageParaViewCompletedEventArgs> GetWebPortalBrokrageParaViewCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetWebPortalBrokrageParaEditCompletedEventArgs> GetWebPortalBrokrageParaEditCompleted;

        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> WebAuthenticationDeleCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetWebAuthenticationMasterUpdateCompletedEventArgs> GetWebAuthenticationMasterUpdateCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetWebAuthenticationMasterViewCompletedEventArgs> GetWebAuthenticationMasterViewCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.GetWebAuthenticationMasterEditCompletedEventArgs> GetWebAuthenticationMasterEditCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateWebAuthenDuplicateCompletedEventArgs> ValidateWebAuthenDuplicateCompleted;

        /// <remarks/>
        public event System.EventHandler<FenraTo.MasterProxy.ValidateWebAuthenRemovalCompletedEventArgs> ValidateWebAuthenRemovalCompleted;

        /// <summary>
        /// Turns a state object into a GetPostingAccountCompleted event, forwarding its results,
        /// error, cancelled flag and user state unchanged. Nothing happens when no handler is
        /// attached.
        /// </summary>
        private void OnGetPostingAccountCompleted(object state) {
            if ((this.GetPostingAccountCompleted != null)) {
                // The cast runs only after the handler check, so a state of another type throws
                // InvalidCastException only when someone is listening. A null state passes the
                // cast and then fails on e.Results.
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetPostingAccountCompleted(this, new GetPostingAccountCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetPostingAccountDetailAsync(string tcCallModule, object userState = null) {
			// Starts the body with Task.Factory.StartNew and returns at once. The Task is neither
			// returned nor awaited, so callers see the outcome only through
			// GetPostingAccountDetailCompleted.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				// Starts as string.Empty so the event still carries a non-null detail string when
				// the call throws before the callee writes its out value.
				string vCBDetail = string.Empty;

				// Holds any exception from either branch so that it reaches subscribers as the
				// event's Error rather than ending the Task unobserved.
				Exception _Exception = null;
				// Stays null when the call throws, so subscribers should check Error before using
				// Results[0].
				Model.clsZipFile mResult = null;
				try
				{

					// When TwoTier is true, the business-logic class runs in this process with
					// CurrentUserObj. Otherwise the same operation goes through a master service
					// client.
					if (this.TwoTier)
					{
						// The business-logic signature takes the module code first and returns the
						// detail string as a trailing out parameter.
						mResult = new BLL.bllPostingAccountDetails(CurrentUserObj).GetPostingAccountDetail(tcCallModule, out vCBDetail);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						// A client is created from ServiceFactory on every call rather than reused
						// from this instance.
						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The proxy puts its out parameter first and the input after it, the
						// reverse of the business-logic call. Both paths write the same vCBDetail
						// local, so subscribers get the same layout from either path.
						mResult = lMasterProxy.GetPostingAccountDetail(out vCBDetail, tcCallModule);
					}
				}
				catch (Exception lexec)
				{
					// This single catch covers both branches, including a failure inside
					// CreateMasterClient itself.
					_Exception = lexec;
				}
				// BeginInvoke queues the raise on the WPF dispatcher so handlers can touch UI
				// objects. The background task does not wait for them to run.
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// The handler check runs on the UI thread when the event is raised, so a
					// handler attached after the call began still receives the result. Results go
					// out as [result object, detail string].
					if ((this.GetPostingAccountDetailCompleted != null))
						this.GetPostingAccountDetailCompleted(this, new GetPostingAccountDetailCompletedEventArgs(new object[] {
										mResult,
										vCBDetail}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Rebuilds the detail event from a state object. Unlike GetPostingAccountDetailAsync, this
        /// path forwards whatever cancelled flag the state carries instead of fixing it to false.
        /// </summary>
        private void OnGetPostingAccountDetailCompleted(object state) {
            if ((this.GetPostingAccountDetailCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetPostingAccountDetailCompleted(this, new GetPostingAccountDetailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetPostAccountDtlUpdateAsync(Model.PostingAccountDetailSC vPostingAccountDetailSC, string UserAction, object userState = null) {
			// Submits vPostingAccountDetailSC together with UserAction and reports the single
			// string that the save returns.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				// Remains null if the save throws, so a null Results[0] paired with a non-null
				// Error marks a failed save.
				string mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// The business-logic object is created fresh for each call with
						// CurrentUserObj, so no state carries over between saves on this path.
						mResult = new BLL.bllPostingAccountDetails(CurrentUserObj).GetPostAccountDtlUpdate(vPostingAccountDetailSC, UserAction);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The remote save takes the same two arguments in the same order as the
						// business-logic call.
						mResult = lMasterProxy.GetPostAccountDtlUpdate(vPostingAccountDetailSC, UserAction);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				// The event fires whether or not the save succeeded, and Error is the only place a
				// failure shows up.
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results holds one element, the returned string.
					if ((this.GetPostAccountDtlUpdateCompleted != null))
						this.GetPostAccountDtlUpdateCompleted(this, new GetPostAccountDtlUpdateCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Copies the state's results, error, cancelled flag and user state into
        /// GetPostAccountDtlUpdateCompletedEventArgs.
        /// </summary>
        private void OnGetPostAccountDtlUpdateCompleted(object state) {
            if ((this.GetPostAccountDtlUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetPostAccountDtlUpdateCompleted(this, new GetPostAccountDtlUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void SpecialBrokDeleAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode, object userState = null) {
			// Calls SpecialBrokDele with six identifying values: three strings and two ints
			// interleaved in a fixed order. The call produces no value, so the event carries only
			// an error and the user state.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				// This is the only output. A null Error in the event is the sole sign that
				// SpecialBrokDele returned normally.
				Exception _Exception = null;
				try
				{
					if (this.TwoTier)
					{
						// The argument order here matches the remote call exactly. The values are
						// passed straight through without checks, so empty codes or zero numbers
						// reach the callee unchanged.
						new BLL.bllSpecialTermsConditionBrokerage(CurrentUserObj).SpecialBrokDele(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						// Any return value from the remote call is ignored; only whether it threw
						// matters.
						lMasterProxy.SpecialBrokDele(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Raises plain AsyncCompletedEventArgs because this call has no Results array
					// to hand over.
					if ((this.SpecialBrokDeleCompleted != null))
						this.SpecialBrokDeleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Builds a plain AsyncCompletedEventArgs from the state and drops any Results it carries,
        /// because this event type has no place for them.
        /// </summary>
        private void OnSpecialBrokDeleCompleted(object state) {
            if ((this.SpecialBrokDeleCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SpecialBrokDeleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void getSpecialBrokOtherDtlsAsync(object userState = null) {
			// Loads details through getSpecialBrokOtherDtls and, as a side effect, refreshes the
			// RoleButton list stored on this client instance.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				// Receives the service's list. On the two-tier path the out value goes into
				// RoleButtonArrey instead, so lcArray1 is never assigned there.
				List<string> lcArray1;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// The out argument is the RoleButtonArrey field itself, so the
						// business-logic call writes straight into this instance and replaces what
						// an earlier call left there.
						mResult = new BLL.bllSpecialTermsConditionBrokerage(CurrentUserObj).getSpecialBrokOtherDtls(out this.RoleButtonArrey);
						// Copies the field's items into a new List, so RoleButton does not share
						// storage with RoleButtonArrey. If the field came back null, the List
						// constructor throws ArgumentNullException and the catch turns it into the
						// event's Error.
						this.RoleButton = new List<string>(this.RoleButtonArrey);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						mResult = lMasterProxy.getSpecialBrokOtherDtls(out lcArray1);
						// On the remote path, the returned list is assigned without a copy and
						// RoleButtonArrey is left as it was.
						this.RoleButton = lcArray1;
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// this.RoleButton is read when the dispatcher runs this callback rather than
					// captured in a local. If the call threw before assigning it, the event
					// carries the list from an earlier call on this instance, or null.
					if ((this.getSpecialBrokOtherDtlsCompleted != null))
						this.getSpecialBrokOtherDtlsCompleted(this, new getSpecialBrokOtherDtlsCompletedEventArgs(new object[] {
										mResult,
										this.RoleButton}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Forwards the state's contents into getSpecialBrokOtherDtlsCompletedEventArgs without
        /// touching the RoleButton fields.
        /// </summary>
        private void OngetSpecialBrokOtherDtlsCompleted(object state) {
            if ((this.getSpecialBrokOtherDtlsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.getSpecialBrokOtherDtlsCompleted(this, new getSpecialBrokOtherDtlsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Runs the special-terms details query and reports both the result and the p_Error text,
        /// which the callee may rewrite through its ref parameter.
        /// </summary>
        public void GetSpecialTermsBrokDetailsAsync(string lcClientCode, string tcMainString, string tcSubString, string p_Error, object userState = null) {
            // Uses a parameterless anonymous delegate, which converts to Action the same way the
            // lambdas in the other methods do.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The callee updates this copy through ref, while the caller's own p_Error
                // argument stays as passed. For example, if the caller passes "x" and the callee
                // writes "Invalid code", Results[1] is "Invalid code" and the caller's variable
                // still holds "x".
                string p_Error_ = p_Error;
                // Starts as null like the other methods' results, since clsZipFile is assigned
                // null elsewhere in this class and so is a reference type.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches chain the call in one expression. On the remote path, the
                    // client from CreateMasterClient is not kept in a variable.
                    if (TwoTier)
                        mResult = new BLL.bllSpecialTermsConditionBrokerage(CurrentUserObj).GetSpecialTermsBrokDetails(lcClientCode, tcMainString, tcSubString, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetSpecialTermsBrokDetails(lcClientCode, tcMainString, tcSubString, ref p_Error_);
                }
                catch (System.Exception e) {
                    // Captured rather than rethrown. p_Error_ keeps whatever the callee wrote
                    // before throwing, or the caller's original text if it wrote nothing.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetSpecialTermsBrokDetailsCompleted != null) {
                        // Results are [result, updated p_Error_], in that order.
                        this.GetSpecialTermsBrokDetailsCompleted(this, new GetSpecialTermsBrokDetailsCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Unpacks a state object into GetSpecialTermsBrokDetailsCompletedEventArgs, keeping the
        /// state's cancelled flag.
        /// </summary>
        private void OnGetSpecialTermsBrokDetailsCompleted(object state) {
            if ((this.GetSpecialTermsBrokDetailsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSpecialTermsBrokDetailsCompleted(this, new GetSpecialTermsBrokDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetSpecialTermCondBrokerageUpdateAsync(System.Collections.Generic.List<Model.SpecialTermsConditionBrokParam> vSpecialTermsConditionBrokParam, string UserAction, object userState = null) {
			// Sends a whole list of special-terms parameter rows with UserAction in one call and
			// reports the returned string.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				// Null until the update returns, and still null in the event when it throws.
				string mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// The list object is passed as is on both paths. An empty or null list
						// reaches the callee unchanged, and its handling is left to that callee.
						mResult = new BLL.bllSpecialTermsConditionBrokerage(CurrentUserObj).GetSpecialTermCondBrokerageUpdate(vSpecialTermsConditionBrokParam, UserAction);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The remote update takes the list and action in the same order as the
						// business-logic method.
						mResult = lMasterProxy.GetSpecialTermCondBrokerageUpdate(vSpecialTermsConditionBrokParam, UserAction);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results holds just the returned string.
					if ((this.GetSpecialTermCondBrokerageUpdateCompleted != null))
						this.GetSpecialTermCondBrokerageUpdateCompleted(this, new GetSpecialTermCondBrokerageUpdateCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Repackages the state for GetSpecialTermCondBrokerageUpdateCompleted with no change to
        /// its values.
        /// </summary>
        private void OnGetSpecialTermCondBrokerageUpdateCompleted(object state) {
            if ((this.GetSpecialTermCondBrokerageUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSpecialTermCondBrokerageUpdateCompleted(this, new GetSpecialTermCondBrokerageUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetDealerMasterViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcOptionType, object userState = null) {
			// Forwards a nullable record number, the AllRecords and SearchRecord flags and two
			// strings, then reports the result with two counts.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				// Both counters start at 0, so a failed call reports 0 for each unless the callee
				// had already set them before throwing.
				int vCount = 0, SearchRecNo = 0;
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// In this signature the out values sit among the inputs: vCount follows
						// AllRecords and SearchRecNo comes last.
						mResult = new BLL.bllDealerMaster(CurrentUserObj).GetDealerMasterView(vRecordnumber, AllRecords, out vCount, SearchRecord, lcOownCode, lcOptionType, out SearchRecNo);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The proxy lists both out values first, then vRecordnumber, AllRecords,
						// SearchRecord, lcOownCode, lcOptionType. The two bools and the two
						// strings share types, so a reordering on either side would compile and
						// silently swap them.
						mResult = lMasterProxy.GetDealerMasterView(out vCount, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcOptionType);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results are [result, vCount, SearchRecNo], with both ints boxed in the
					// object array.
					if ((this.GetDealerMasterViewCompleted != null))
						this.GetDealerMasterViewCompleted(this, new GetDealerMasterViewCompletedEventArgs(new object[] {
										mResult,
										vCount,
										SearchRecNo}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Copies the state's results, error, cancelled flag and user state into
        /// GetDealerMasterViewCompletedEventArgs.
        /// </summary>
        private void OnGetDealerMasterViewCompleted(object state) {
            if ((this.GetDealerMasterViewCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDealerMasterViewCompleted(this, new GetDealerMasterViewCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetDealerMasterDetailsAsync(object userState = null) {
			// Follows the same RoleButton handling as getSpecialBrokOtherDtlsAsync, but for
			// GetDealerMasterDetails.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				List<string> lcArray1;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// Writes the role list into the RoleButtonArrey field, overwriting the
						// value left by any earlier details call on this instance.
						mResult = new BLL.bllDealerMaster(CurrentUserObj).GetDealerMasterDetails(out this.RoleButtonArrey);
						// Makes RoleButton a separate copy; a null field here becomes the event's
						// Error through the catch.
						this.RoleButton = new List<string>(this.RoleButtonArrey);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						mResult = lMasterProxy.GetDealerMasterDetails(out lcArray1);
						// The remote list is stored as returned, without a copy.
						this.RoleButton = lcArray1;
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Reports [result, RoleButton], with the field read at raise time on the UI
					// thread.
					if ((this.GetDealerMasterDetailsCompleted != null))
						this.GetDealerMasterDetailsCompleted(this, new GetDealerMasterDetailsCompletedEventArgs(new object[] {
										mResult,
										this.RoleButton}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Forwards the state into GetDealerMasterDetailsCompletedEventArgs. RoleButton is not
        /// updated on this path.
        /// </summary>
        private void OnGetDealerMasterDetailsCompleted(object state) {
            if ((this.GetDealerMasterDetailsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDealerMasterDetailsCompleted(this, new GetDealerMasterDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void SearchDealerMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
			// Passes a search string and a sub-string to SearchDealerMaster on either path and
			// reports only the result object.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// The two strings reach the callee unchecked; empty or null values are
						// handled, if at all, by SearchDealerMaster.
						mResult = new BLL.bllDealerMaster(CurrentUserObj).SearchDealerMaster(lcSearchstring, lcSubString);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The remote search takes the same two arguments in the same order.
						mResult = lMasterProxy.SearchDealerMaster(lcSearchstring, lcSubString);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results holds a single element, the search result.
					if ((this.SearchDealerMasterCompleted != null))
						this.SearchDealerMasterCompleted(this, new SearchDealerMasterCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Turns a state object into SearchDealerMasterCompletedEventArgs with its own cancelled
        /// flag.
        /// </summary>
        private void OnSearchDealerMasterCompleted(object state) {
            if ((this.SearchDealerMasterCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SearchDealerMasterCompleted(this, new SearchDealerMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetDealerMasterUpdateAsync(Model.DealerMasterParam vDealerMasterParam, string UserAction, object userState = null) {
			// Saves vDealerMasterParam with UserAction and reports the string the save returns.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				string mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// The business-logic path returns the same string type as the remote one,
						// so subscribers read Results[0] the same way on either path.
						mResult = new BLL.bllDealerMaster(CurrentUserObj).GetDealerMasterUpdate(vDealerMasterParam, UserAction);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The client is used for this one call only and is not stored.
						mResult = lMasterProxy.GetDealerMasterUpdate(vDealerMasterParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// The event fires on success and on failure alike; on failure, Results[0] is
					// null.
					if ((this.GetDealerMasterUpdateCompleted != null))
						this.GetDealerMasterUpdateCompleted(this, new GetDealerMasterUpdateCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Forwards the state into GetDealerMasterUpdateCompletedEventArgs unchanged.
        /// </summary>
        private void OnGetDealerMasterUpdateCompleted(object state) {
            if ((this.GetDealerMasterUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDealerMasterUpdateCompleted(this, new GetDealerMasterUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetBranchMasterViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, bool SearchRecord, string lcOownCode, object userState = null) {
			// Reports branch records with a single count. tcOptionType comes third here, before
			// SearchRecord, whereas the dealer view passes its option string last.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				// Starts at 0 and stays 0 in the event if the call throws before setting it.
				int vCount = 0;
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// In the business-logic signature, vCount sits between tcOptionType and
						// SearchRecord.
						mResult = new BLL.bllBranchMaster(CurrentUserObj).GetBranchMasterView(vRecordnumber, AllRecords, tcOptionType, out vCount, SearchRecord, lcOownCode);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The proxy takes out vCount first, then the inputs in the same order as
						// this method's parameters.
						mResult = lMasterProxy.GetBranchMasterView(out vCount, vRecordnumber, AllRecords, tcOptionType, SearchRecord, lcOownCode);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results are [result, vCount], with no search record number for this call.
					if ((this.GetBranchMasterViewCompleted != null))
						this.GetBranchMasterViewCompleted(this, new GetBranchMasterViewCompletedEventArgs(new object[] {
										mResult,
										vCount}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Copies the state's values into GetBranchMasterViewCompletedEventArgs.
        /// </summary>
        private void OnGetBranchMasterViewCompleted(object state) {
            if ((this.GetBranchMasterViewCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBranchMasterViewCompleted(this, new GetBranchMasterViewCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetBranchMasterDetailsAsync(string OptionType, object userState = null) {
			// Runs the branch details call with an OptionType input and refreshes the shared
			// RoleButton fields like the other details calls.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				List<string> lcArray1;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// OptionType comes before the out field on both paths, and the out
						// argument is again the RoleButtonArrey field.
						mResult = new BLL.bllBranchMaster(CurrentUserObj).GetBranchMasterDetails(OptionType, out this.RoleButtonArrey);
						// Copies the field's items into a new RoleButton list; a null field throws
						// and surfaces as Error.
						this.RoleButton = new List<string>(this.RoleButtonArrey);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						mResult = lMasterProxy.GetBranchMasterDetails(OptionType, out lcArray1);
						// The remote path assigns the returned list directly and leaves
						// RoleButtonArrey unchanged.
						this.RoleButton = lcArray1;
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// The RoleButton value sent is whatever the field holds when the dispatcher
					// runs this callback.
					if ((this.GetBranchMasterDetailsCompleted != null))
						this.GetBranchMasterDetailsCompleted(this, new GetBranchMasterDetailsCompletedEventArgs(new object[] {
										mResult,
										this.RoleButton}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Rebuilds GetBranchMasterDetailsCompletedEventArgs from the state without touching the
        /// RoleButton fields.
        /// </summary>
        private void OnGetBranchMasterDetailsCompleted(object state) {
            if ((this.GetBranchMasterDetailsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBranchMasterDetailsCompleted(this, new GetBranchMasterDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetBranchMasterUpdateAsync(Model.BranchMasterParam vBranchMasterParam, string UserAction, object userState = null) {
			// Saves vBranchMasterParam with UserAction and reports the returned string.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				string mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// A new business-logic object with CurrentUserObj handles each save.
						mResult = new BLL.bllBranchMaster(CurrentUserObj).GetBranchMasterUpdate(vBranchMasterParam, UserAction);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The remote save mirrors the argument order of the business-logic call.
						mResult = lMasterProxy.GetBranchMasterUpdate(vBranchMasterParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results holds one string, which is null when the save threw.
					if ((this.GetBranchMasterUpdateCompleted != null))
						this.GetBranchMasterUpdateCompleted(this, new GetBranchMasterUpdateCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Passes the state's results and flags into GetBranchMasterUpdateCompletedEventArgs.
        /// </summary>
        private void OnGetBranchMasterUpdateCompleted(object state) {
            if ((this.GetBranchMasterUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBranchMasterUpdateCompleted(this, new GetBranchMasterUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetSetupBankUniqueNoAsync(object userState = null) {
			// Takes no inputs and reports one result object. The two paths differ only in which
			// object runs GetSetupBankUniqueNo.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// A new business-logic object built with CurrentUserObj runs
						// GetSetupBankUniqueNo for this request.
						mResult = new BLL.bllSetupAccountsMaster(CurrentUserObj).GetSetupBankUniqueNo();
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The remote call likewise takes no arguments.
						mResult = lMasterProxy.GetSetupBankUniqueNo();
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results holds just the result object.
					if ((this.GetSetupBankUniqueNoCompleted != null))
						this.GetSetupBankUniqueNoCompleted(this, new GetSetupBankUniqueNoCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Copies the state into GetSetupBankUniqueNoCompletedEventArgs.
        /// </summary>
        private void OnGetSetupBankUniqueNoCompleted(object state) {
            if ((this.GetSetupBankUniqueNoCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupBankUniqueNoCompleted(this, new GetSetupBankUniqueNoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetSetupAccountsMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
			// Reports setup-account records with three extra outputs: a count, a CSV file name
			// string and a search record number.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				// CsvFileName starts as string.Empty and both ints start at 0, so a failed call
				// still sends a non-null string and two ints.
				int vCount = 0;
				string CsvFileName = string.Empty;
				int SearchRecNo = 0;
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// The business-logic order puts vCount after AllRecords, with CsvFileName
						// and SearchRecNo both after tcOptionType.
						mResult = new BLL.bllSetupAccountsMaster(CurrentUserObj).GetSetupAccountsMaster(vRecordnumber, AllRecords, out vCount, SearchRecord, lcOownCode, tcOptionType, out CsvFileName, out SearchRecNo);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The proxy takes the three outs first, in the order vCount, CsvFileName,
						// SearchRecNo, then the inputs with SearchRecord before lcOownCode and
						// tcOptionType.
						mResult = lMasterProxy.GetSetupAccountsMaster(out vCount, out CsvFileName, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results are [result, vCount, CsvFileName, SearchRecNo]. The file name sits
					// at index 2, between the two ints, so index-based readers must not assume the
					// ints are adjacent.
					if ((this.GetSetupAccountsMasterCompleted != null))
						this.GetSetupAccountsMasterCompleted(this, new GetSetupAccountsMasterCompletedEventArgs(new object[] {
										mResult,
										vCount,
										CsvFileName,
										SearchRecNo}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Forwards the state into GetSetupAccountsMasterCompletedEventArgs with its cancelled flag
        /// intact.
        /// </summary>
        private void OnGetSetupAccountsMasterCompleted(object state) {
            if ((this.GetSetupAccountsMasterCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupAccountsMasterCompleted(this, new GetSetupAccountsMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetDosSetupAccountsMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
			// Forwards a main string, a file name, a copy count, a file type number and
			// tcFirmname, then reports the result together with the p_OutputType string from the
			// callee.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				// Starts as string.Empty, so a failed call still reports a non-null output type.
				string p_OutputType = string.Empty;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// The business-logic signature places out p_OutputType last.
						mResult = new BLL.bllSetupAccountsMaster(CurrentUserObj).GetDosSetupAccountsMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, out p_OutputType);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The proxy places out p_OutputType first, and the five inputs follow in
						// this method's parameter order.
						mResult = lMasterProxy.GetDosSetupAccountsMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results are [result, p_OutputType].
					if ((this.GetDosSetupAccountsMasterCompleted != null))
						this.GetDosSetupAccountsMasterCompleted(this, new GetDosSetupAccountsMasterCompletedEventArgs(new object[] {
										mResult,
										p_OutputType}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Copies the state into GetDosSetupAccountsMasterCompletedEventArgs unchanged.
        /// </summary>
        private void OnGetDosSetupAccountsMasterCompleted(object state) {
            if ((this.GetDosSetupAccountsMasterCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDosSetupAccountsMasterCompleted(this, new GetDosSetupAccountsMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetSetupAccountsDetailsAsync(object userState = null) {
			// Runs the setup-accounts details call and refreshes RoleButton in the same way as the
			// dealer and branch details calls.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{
				List<string> lcArray1;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// The business-logic call writes its role list into the RoleButtonArrey
						// field of this instance.
						mResult = new BLL.bllSetupAccountsMaster(CurrentUserObj).GetSetupAccountsDetails(out this.RoleButtonArrey);
						// Copies that field into a fresh List; a null field becomes the event's
						// Error.
						this.RoleButton = new List<string>(this.RoleButtonArrey);
					}
					else
					{
						MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();

						mResult = lMasterProxy.GetSetupAccountsDetails(out lcArray1);
						// Stores the service's list as returned, with no copy.
						this.RoleButton = lcArray1;
						
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// RoleButton is read from the field at raise time, after any later write by
					// another call on this instance.
					if ((this.GetSetupAccountsDetailsCompleted != null))
						this.GetSetupAccountsDetailsCompleted(this, new GetSetupAccountsDetailsCompletedEventArgs(new object[] {
										mResult,
										this.RoleButton}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Repackages the state for GetSetupAccountsDetailsCompleted.
        /// </summary>
        private void OnGetSetupAccountsDetailsCompleted(object state) {
            if ((this.GetSetupAccountsDetailsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupAccountsDetailsCompleted(this, new GetSetupAccountsDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void SearchSetupAccountMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
			// Passes a search string and a sub-string to SearchSetupAccountMaster and reports only
			// the result.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// The strings reach the business-logic search unchanged.
						mResult = new BLL.bllSetupAccountsMaster(CurrentUserObj).SearchSetupAccountMaster(lcSearchstring, lcSubString);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The remote search takes the same two arguments in the same order.
						mResult = lMasterProxy.SearchSetupAccountMaster(lcSearchstring, lcSubString);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results holds one element, the search result.
					if ((this.SearchSetupAccountMasterCompleted != null))
						this.SearchSetupAccountMasterCompleted(this, new SearchSetupAccountMasterCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Turns the state into SearchSetupAccountMasterCompletedEventArgs.
        /// </summary>
        private void OnSearchSetupAccountMasterCompleted(object state) {
            if ((this.SearchSetupAccountMasterCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SearchSetupAccountMasterCompleted(this, new SearchSetupAccountMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetSetupAccountMasterUpdateAsync(Model.SetupAccountsParam vSetupAccountsParam, string UserAction, object userState = null) {
			// Saves vSetupAccountsParam with UserAction and reports the returned string.
			System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() =>
			{

				Exception _Exception = null;
				string mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// Each save builds a new business-logic object with CurrentUserObj.
						mResult = new BLL.bllSetupAccountsMaster(CurrentUserObj).GetSetupAccountMasterUpdate(vSetupAccountsParam, UserAction);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The remote save takes the same two arguments in the same order.
						mResult = lMasterProxy.GetSetupAccountMasterUpdate(vSetupAccountsParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
				{
					// Results[0] is the returned string, or null if the save threw.
					if ((this.GetSetupAccountMasterUpdateCompleted != null))
						this.GetSetupAccountMasterUpdateCompleted(this, new GetSetupAccountMasterUpdateCompletedEventArgs(new object[] {
										mResult}, _Exception, false, userState));
				}));
			}));
        }

        /// <summary>
        /// Forwards the state into GetSetupAccountMasterUpdateCompletedEventArgs.
        /// </summary>
        private void OnGetSetupAccountMasterUpdateCompleted(object state) {
            if ((this.GetSetupAccountMasterUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupAccountMasterUpdateCompleted(this, new GetSetupAccountMasterUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Raises GetSetupDividendReferenceMasterCompleted from a state object. The cancelled flag
        /// comes from the state instead of being fixed to false.
        /// </summary>
        private void OnGetSetupDividendReferenceMasterCompleted(object state) {
            if ((this.GetSetupDividendReferenceMasterCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupDividendReferenceMasterCompleted(this, new GetSetupDividendReferenceMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Passes the state's results, error and user state into
        /// GetSetupDividendReferenceDetailsCompletedEventArgs.
        /// </summary>
        private void OnGetSetupDividendReferenceDetailsCompleted(object state) {
            if ((this.GetSetupDividendReferenceDetailsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupDividendReferenceDetailsCompleted(this, new GetSetupDividendReferenceDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Builds SearchSetupDividendReferenceCompletedEventArgs from the state; nothing happens
        /// without a handler.
        /// </summary>
        private void OnSearchSetupDividendReferenceCompleted(object state) {
            if ((this.SearchSetupDividendReferenceCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SearchSetupDividendReferenceCompleted(this, new SearchSetupDividendReferenceCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Repackages the state for GetSetupDividendReferenceUpdateCompleted without changing any
        /// value.
        /// </summary>
        private void OnGetSetupDividendReferenceUpdateCompleted(object state) {
            if ((this.GetSetupDividendReferenceUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSetupDividendReferenceUpdateCompleted(this, new GetSetupDividendReferenceUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Turns the state into ValidateDividendAgreementCompletedEventArgs, keeping its results
        /// array as is.
        /// </summary>
        private void OnValidateDividendAgreementCompleted(object state) {
            if ((this.ValidateDividendAgreementCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateDividendAgreementCompleted(this, new ValidateDividendAgreementCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Raises ValidateDividendReferenceRemovalCompleted with the state's contents, casting only
        /// once a handler exists.
        /// </summary>
        private void OnValidateDividendReferenceRemovalCompleted(object state) {
            if ((this.ValidateDividendReferenceRemovalCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateDividendReferenceRemovalCompleted(this, new ValidateDividendReferenceRemovalCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Forwards the state into ValidateExchangeRemovalCompletedEventArgs.
        /// </summary>
        private void OnValidateExchangeRemovalCompleted(object state) {
            if ((this.ValidateExchangeRemovalCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateExchangeRemovalCompleted(this, new ValidateExchangeRemovalCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Builds ValidateExchangeCsvDuplicateCompletedEventArgs from the state's results, error,
        /// cancelled flag and user state.
        /// </summary>
        private void OnValidateExchangeCsvDuplicateCompleted(object state) {
            if ((this.ValidateExchangeCsvDuplicateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateExchangeCsvDuplicateCompleted(this, new ValidateExchangeCsvDuplicateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Repackages the state for ValidateBrokerageSettNoCompleted.
        /// </summary>
        private void OnValidateBrokerageSettNoCompleted(object state) {
            if ((this.ValidateBrokerageSettNoCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateBrokerageSettNoCompleted(this, new ValidateBrokerageSettNoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Uses plain AsyncCompletedEventArgs, as the SpecialBrokDele handler does, so any Results
        /// in the state are dropped.
        /// </summary>
        private void OnWebBrokerageServiceDeleCompleted(object state) {
            if ((this.WebBrokerageServiceDeleCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.WebBrokerageServiceDeleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Turns the state into getWebPortalBrokOtherDtlsCompletedEventArgs. Unlike the Async
        /// details calls, it does not touch the RoleButton fields.
        /// </summary>
        private void OngetWebPortalBrokOtherDtlsCompleted(object state) {
            if ((this.getWebPortalBrokOtherDtlsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.getWebPortalBrokOtherDtlsCompleted(this, new getWebPortalBrokOtherDtlsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Forwards the state into GetWebPortalBrokerageParaUpdateCompletedEventArgs.
        /// </summary>
        private void OnGetWebPortalBrokerageParaUpdateCompleted(object state) {
            if ((this.GetWebPortalBrokerageParaUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetWebPortalBrokerageParaUpdateCompleted(this, new GetWebPortalBrokerageParaUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Builds GetWebPortalBrokrageParaViewCompletedEventArgs from the state without altering
        /// its results.
        /// </summary>
        private void OnGetWebPortalBrokrageParaViewCompleted(object state) {
            if ((this.GetWebPortalBrokrageParaViewCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetWebPortalBrokrageParaViewCompleted(this, new GetWebPortalBrokrageParaViewCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Repackages the state for GetWebPortalBrokrageParaEditCompleted.
        /// </summary>
        private void OnGetWebPortalBrokrageParaEditCompleted(object state) {
            if ((this.GetWebPortalBrokrageParaEditCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetWebPortalBrokrageParaEditCompleted(this, new GetWebPortalBrokrageParaEditCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Raises a plain AsyncCompletedEventArgs; only the error, cancelled flag and user state
        /// survive from the state.
        /// </summary>
        private void OnWebAuthenticationDeleCompleted(object state) {
            if ((this.WebAuthenticationDeleCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.WebAuthenticationDeleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Turns the state into GetWebAuthenticationMasterUpdateCompletedEventArgs.
        /// </summary>
        private void OnGetWebAuthenticationMasterUpdateCompleted(object state) {
            if ((this.GetWebAuthenticationMasterUpdateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetWebAuthenticationMasterUpdateCompleted(this, new GetWebAuthenticationMasterUpdateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Forwards the state's contents into GetWebAuthenticationMasterViewCompletedEventArgs.
        /// </summary>
        private void OnGetWebAuthenticationMasterViewCompleted(object state) {
            if ((this.GetWebAuthenticationMasterViewCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetWebAuthenticationMasterViewCompleted(this, new GetWebAuthenticationMasterViewCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Builds GetWebAuthenticationMasterEditCompletedEventArgs from the state, keeping its
        /// cancelled flag.
        /// </summary>
        private void OnGetWebAuthenticationMasterEditCompleted(object state) {
            if ((this.GetWebAuthenticationMasterEditCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetWebAuthenticationMasterEditCompleted(this, new GetWebAuthenticationMasterEditCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Repackages the state for ValidateWebAuthenDuplicateCompleted, and does so only when a
        /// handler is attached.
        /// </summary>
        private void OnValidateWebAuthenDuplicateCompleted(object state) {
            if ((this.ValidateWebAuthenDuplicateCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateWebAuthenDuplicateCompleted(this, new ValidateWebAuthenDuplicateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }


        /// <summary>
        /// Turns the state into ValidateWebAuthenRemovalCompletedEventArgs. A state that is not
        /// InvokeAsyncCompletedEventArgs fails the cast once a handler exists.
        /// </summary>
        private void OnValidateWebAuthenRemovalCompleted(object state) {
            if ((this.ValidateWebAuthenRemovalCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidateWebAuthenRemovalCompleted(this, new ValidateWebAuthenRemovalCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
    }
}
#pragma warning restore 1591
