/*
 * Runs master-data requests for exchange book types, account groups, global charges and client
 * records, and reports each outcome through a matching Completed event. Each On... method follows
 * the same path. When TwoTier is set, it builds a BLL object with CurrentUserObj and calls it
 * in-process. Otherwise it gets a client from ServiceFactory.CreateMasterClient and makes the
 * remote call. Any exception is caught and kept, and the results, the exception, a cancelled flag
 * of false and the caller's userState are posted to Application.Current.Dispatcher with
 * BeginInvoke, so handlers run on the UI thread. The two Raise... helpers raise their event on
 * whatever thread calls them.
 */
namespace FenraTo.MasterProxy {
    using System;
    using System.Collections.Generic;
    using System.Windows;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        #region getGroupExchangeBook
        /// <summary>
        /// Raises getGroupExchangeBookCompleted on the calling thread with no dispatcher hop. If
        /// the caller is off the UI thread and a handler touches WPF controls, the caller must
        /// marshal first. With no subscribers the null check makes this a no-op. The first two
        /// result slots are mResult and then vCount.
        /// </summary>
        private void RaisegetGroupExchangeBookCompleted(Model.clsZipFile mResult, int vCount, System.Exception _Exception, object userState) {
            if ((this.getGroupExchangeBookCompleted != null))
            {
                this.getGroupExchangeBookCompleted(this, new getGroupExchangeBookCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
            }
        }
        #endregion
        #region getGroupExchangeBookDetail
        /// <summary>
        /// Fetches exchange book type detail as a string for vExchParam and UserAction, then raises
        /// getGroupExchangeBookDetailCompleted. mResult starts as null, so a failed call delivers
        /// null together with the caught exception, and handlers should check the error before
        /// reading the result.
        /// </summary>
        private void Oncoin_getGroupExchangeBookDetailCompleted(Model.getExchangeBooktype vExchParam, string UserAction, object userState) {
            System.Exception _Exception = null;
            string mResult = null;
            try
            {
                // TwoTier picks the in-process business layer, built fresh for each call with
                // CurrentUserObj. Otherwise the same request goes through a new service client
                // that this method creates.
                if(TwoTier)
                {
                    BLL.bllExchangeBooktype BllINfo = new BLL.bllExchangeBooktype(CurrentUserObj);
                    mResult = BllINfo.GetExchangeBooktypeDetails(vExchParam, UserAction);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getGroupExchangeBookDetail(vExchParam, UserAction);
                }
            }
            catch (System.Exception ex)
            {
                // Every exception is caught and stored, not rethrown, so it never leaves this
                // method. It reaches callers only as the event's error, which means a caller with
                // no subscription never sees it.
                _Exception = ex;
            }
            // BeginInvoke queues the raise and returns at once, so this method ends before any
            // handler runs. The subscriber check runs on the UI thread when the queued action
            // executes, so a handler added or removed in between is honored.
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getGroupExchangeBookDetailCompleted != null))
                {
                    this.getGroupExchangeBookDetailCompleted(this, new getGroupExchangeBookDetailCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getExchBookTypeCombo
        /// <summary>
        /// Loads the exchange book type combo data as a clsZipFile and takes no request data.
        /// userState comes back unchanged in the event, so a caller with several requests in flight
        /// can tell them apart.
        /// </summary>
        private void Oncoin_getExchBookTypeComboCompleted(object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllExchangeBooktype BllINfo = new BLL.bllExchangeBooktype(CurrentUserObj);
                    mResult = BllINfo.GetExchComboDetails();
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getExchBookTypeCombo();
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getExchBookTypeComboCompleted != null))
                {
                    // The cancelled argument is false here, as in every event this file raises, so
                    // completion never reports a cancellation and a failure shows only through the
                    // exception.
                    this.getExchBookTypeComboCompleted(this, new getExchBookTypeComboCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getAccountGroupDetail
        /// <summary>
        /// Fetches a page of account groups chosen by RecordNum, AllRecords and OptionType. The
        /// event carries four values in this order: the zipped result, the count vCount, the role
        /// button list and a second zipped set AccountGroup. The locals start as null and 0, so on
        /// failure the event still fires with whatever was assigned before the exception.
        /// </summary>
        private void Oncoin_getAccountGroupDetailCompleted(System.Nullable<int> RecordNum, bool AllRecords, string OptionType, object userState) {
            System.Exception _Exception = null;
            string[] RoleButtonArrey = null;
            List<string> RoleButton = null;
            Model.clsZipFile mResult = null;
            int vCount = 0;
            Model.clsZipFile AccountGroup = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllAccountGroup BllINfo = new BLL.bllAccountGroup(CurrentUserObj);
                    // The business layer fills vCount, RoleButtonArrey and AccountGroup by ref,
                    // and the array is then copied into a new List<string>, the type the event
                    // carries. A null array makes the List constructor throw
                    // ArgumentNullException. That exception is caught below, so mResult, vCount
                    // and AccountGroup may already be set when the error arrives.
                    mResult = BllINfo.GetAccountGroupDetail(RecordNum, AllRecords, OptionType, ref vCount, ref RoleButtonArrey, ref AccountGroup);
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    // The service writes the out values straight into RoleButton; the
                    // two paths take their parameters in different orders. Match each call to its
                    // own signature, not to the other path.
                    mResult = Child.getAccountGroupDetail(out vCount, out RoleButton, out AccountGroup, RecordNum, AllRecords, OptionType);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            // The lambda hands this call's own RoleButton to the handler on the UI thread.
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getAccountGroupDetailCompleted != null))
                {
                    // The slot order is mResult, vCount, RoleButton, AccountGroup. Anything that
                    // reads this array by index depends on that order, so inserting a value in the
                    // middle would shift every later slot.
                    this.getAccountGroupDetailCompleted(this, new getAccountGroupDetailCompletedEventArgs(new object[] {
                                    mResult, vCount, RoleButton, AccountGroup}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getAccountGroupMaster
        /// <summary>
        /// Passes vExchParam, of type getAccountGroup, and UserAction unchanged to
        /// GetAccountGroupMaster in-process or to getAccountGroupMaster on the service. The
        /// returned string is the only result slot, and it stays null if the call throws.
        /// </summary>
        private void Oncoin_getAccountGroupMasterCompleted(Model.getAccountGroup vExchParam, string UserAction, object userState) {
            System.Exception _Exception = null;
            string mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllAccountGroup BllINfo = new BLL.bllAccountGroup(CurrentUserObj);
                    mResult = BllINfo.GetAccountGroupMaster(vExchParam, UserAction);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getAccountGroupMaster(vExchParam, UserAction);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getAccountGroupMasterCompleted != null))
                {
                    this.getAccountGroupMasterCompleted(this, new getAccountGroupMasterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getGroupCodeUpdate
        /// <summary>
        /// Sends vActGrpParam with UserAction through GetActGroupUpdate in-process or through
        /// getGroupCodeUpdate on the service. The two method names differ, but the arguments and
        /// the single string result match one to one.
        /// </summary>
        private void Oncoin_getGroupCodeUpdateCompleted(Model.getAccountGroup vActGrpParam, string UserAction, object userState) {
            System.Exception _Exception = null;
            string mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllAccountGroup BllINfo = new BLL.bllAccountGroup(CurrentUserObj);
                    mResult = BllINfo.GetActGroupUpdate(vActGrpParam, UserAction);

                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getGroupCodeUpdate(vActGrpParam, UserAction);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getGroupCodeUpdateCompleted != null))
                {
                    this.getGroupCodeUpdateCompleted(this, new getGroupCodeUpdateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getAccountGroupCombo
        /// <summary>
        /// Fetches account group combo data with no inputs. The in-process method is
        /// GetGroupComboDetails and the service method is getAccountGroupCombo, so a rename on one
        /// side does not carry to the other.
        /// </summary>
        private void Oncoin_getAccountGroupComboCompleted(object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllAccountGroup BllINfo = new BLL.bllAccountGroup(CurrentUserObj);
                    mResult = BllINfo.GetGroupComboDetails();
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getAccountGroupCombo();
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getAccountGroupComboCompleted != null))
                {
                    this.getAccountGroupComboCompleted(this, new getAccountGroupComboCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region CheckGroupCode
        /// <summary>
        /// Passes ActGroupCode to CheckGroupCodeDetails or to CheckGroupCode and forwards the
        /// clsZipFile as returned. This method draws no conclusion from it and leaves that to the
        /// CheckGroupCodeCompleted handler.
        /// </summary>
        private void OnCheckGroupCodeCompleted(string ActGroupCode, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllAccountGroup BllINfo = new BLL.bllAccountGroup(CurrentUserObj);
                    mResult = BllINfo.CheckGroupCodeDetails(ActGroupCode);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.CheckGroupCode(ActGroupCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.CheckGroupCodeCompleted != null))
                {
                    this.CheckGroupCodeCompleted(this, new CheckGroupCodeCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getGlobalChargesDetails
        /// <summary>
        /// Has the same paging shape as the account group detail call, with lcClientCode added and
        /// no AccountGroup output, so the event carries mResult, vCount and RoleButton. RecordNum
        /// is nullable and is forwarded as is, so a null reaches the business layer or the service
        /// unchanged.
        /// </summary>
        private void Oncoin_getGlobalChargesDetailsCompleted(System.Nullable<int> RecordNum, bool AllRecords, string lcClientCode, string tcOptionType, object userState) {
            System.Exception _Exception = null;
            string[] RoleButtonArrey = null;
            List<string> RoleButton = null;
            Model.clsZipFile mResult = null;
            int vCount = 0;
            try
            {
                if (TwoTier)
                {
                    BLL.bllGlobalCharges BllINfo = new BLL.bllGlobalCharges(CurrentUserObj);
                    // As with account groups, the role list comes back in
                    // RoleButtonArrey and is copied into a new RoleButton list. A null array ends
                    // up as the event's error.
                    mResult = BllINfo.GetGlobalChargesDetails(RecordNum, AllRecords, lcClientCode, tcOptionType, ref vCount, ref RoleButtonArrey);
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    // No array copy is needed on this branch, because the remote call already
                    // returns a List<string> through out RoleButton. Its two out parameters come
                    // before the inputs.
                    mResult = Child.getGlobalChargesDetails(out vCount, out RoleButton, RecordNum, AllRecords, lcClientCode, tcOptionType);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getGlobalChargesDetailsCompleted != null))
                {
                    this.getGlobalChargesDetailsCompleted(this, new getGlobalChargesDetailsCompletedEventArgs(new object[] {
                                    mResult, vCount, RoleButton}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getGlobalChargesUpdate
        /// <summary>
        /// Forwards vGlobalParm and UserAction to GetGlobalChargesUpdate or getGlobalChargesUpdate
        /// and reports the returned string. If the event holds null together with an exception, the
        /// call failed before it returned.
        /// </summary>
        private void Oncoin_getGlobalChargesUpdateCompleted(Model.getglobalcharges vGlobalParm, string UserAction, object userState) {
            System.Exception _Exception = null;
            string mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllGlobalCharges BllINfo = new BLL.bllGlobalCharges(CurrentUserObj);
                    mResult = BllINfo.GetGlobalChargesUpdate(vGlobalParm, UserAction);

                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getGlobalChargesUpdate(vGlobalParm, UserAction);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getGlobalChargesUpdateCompleted != null))
                {
                    this.getGlobalChargesUpdateCompleted(this, new getGlobalChargesUpdateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getChargesUpdateDetails
        /// <summary>
        /// Loads the charges update grid for one client code. The BLL method is
        /// getChargesUpdateGrid and the service method is getChargesUpdateDetails, and each takes
        /// lcClientCode alone.
        /// </summary>
        private void Oncoin_getChargesUpdateDetailsCompleted(string lcClientCode, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllGlobalCharges BllINfo = new BLL.bllGlobalCharges(CurrentUserObj);
                    mResult = BllINfo.getChargesUpdateGrid(lcClientCode);

                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getChargesUpdateDetails(lcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getChargesUpdateDetailsCompleted != null))
                {
                    this.getChargesUpdateDetailsCompleted(this, new getChargesUpdateDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getChargesMasterGrid
        /// <summary>
        /// Loads the charges master grid with no inputs. The BLL and service methods share the name
        /// getChargesMasterGrid, and the zipped result is passed on untouched.
        /// </summary>
        private void Oncoin_getChargesMasterGridCompleted(object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllGlobalCharges BllINfo = new BLL.bllGlobalCharges(CurrentUserObj);
                    mResult = BllINfo.getChargesMasterGrid();
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getChargesMasterGrid();
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getChargesMasterGridCompleted != null))
                {
                    this.getChargesMasterGridCompleted(this, new getChargesMasterGridCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region ClientMasterInfo
        /// <summary>
        /// Loads one client master record by position, with CurrentRecord and tcClientCode as
        /// inputs and vCount and CurrPos coming back. tcClientCode is passed by ref on both
        /// branches, so either side may replace it, but the new value stays inside this method: the
        /// event carries only mResult, vCount and CurrPos.
        /// </summary>
        private void OnClientMasterInfoCompleted(System.Nullable<int> CurrentRecord, string tcClientCode, string tcCallingfrom, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            int vCount = 0;
            int CurrPos = 0;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    // The in-process call takes tcCallingfrom last, after its ref values. The
                    // service call puts it before the two outs, so argument positions differ
                    // between the branches.
                    mResult = BllINfo.getClientMasterInfo(CurrentRecord, ref tcClientCode, ref vCount, ref CurrPos, tcCallingfrom);

                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    // If the call throws, the event gets 0 for vCount and CurrPos unless they were
                    // written before the exception.
                    mResult = Child.ClientMasterInfo(CurrentRecord, ref tcClientCode, tcCallingfrom, out vCount, out CurrPos);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.ClientMasterInfoCompleted != null))
                {
                    this.ClientMasterInfoCompleted(this, new ClientMasterInfoCompletedEventArgs(new object[] {
                                    mResult, vCount, CurrPos}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getClientMaxCount
        /// <summary>
        /// Returns the client count as an int together with the role button list. mResult starts at
        /// 0, so after an error a handler sees a count of 0, which looks like an empty result
        /// unless the error is checked first.
        /// </summary>
        private void Oncoin_getClientMaxCountCompleted(object userState) {
            System.Exception _Exception = null;
            string[] RoleButtonArrey = null;
            List<string> RoleButton = null;
            int mResult = 0;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    // The count is the return value, and the role list comes back through the
                    // array, copied into RoleButton the same way as the detail calls.
                    mResult = BllINfo.getClientMaxCount(ref RoleButtonArrey);
                    // A null array makes the List constructor throw here, and the catch turns that
                    // into the event's error while mResult already holds the count.
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    // The service writes the role list straight into RoleButton.
                    mResult = Child.getClientMaxCount(out RoleButton);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getClientMaxCountCompleted != null))
                {
                    this.getClientMaxCountCompleted(this, new getClientMaxCountCompletedEventArgs(new object[] {
                                    mResult, RoleButton}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getIndClientDet
        /// <summary>
        /// Looks up one client code and returns a string plus four codes: Termcode, Clientcode,
        /// Branchcode and CIvrcode. They start as string.Empty, so if the call fails before setting
        /// them the event carries empty strings, not nulls.
        /// </summary>
        private void OnGetIndClientDetCompleted(string tcClientcode, object userState) {
            System.Exception _Exception = null;
            string mResult = null;
            string CIvrcode = string.Empty;
            string Termcode = string.Empty;
            string Clientcode = string.Empty;
            string Branchcode = string.Empty;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    // The in-process call takes the input first and then the four refs in the
                    // order Termcode, Clientcode, Branchcode, CIvrcode. The service takes the same
                    // four as outs before the input, and the event array keeps mResult followed by
                    // that same four-code order.
                    mResult = BllINfo.getIndClientDet(tcClientcode,ref Termcode,ref Clientcode,ref Branchcode,ref CIvrcode);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getIndClientDet(out Termcode, out Clientcode, out Branchcode, out CIvrcode, tcClientcode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getIndClientDetCompleted != null))
                {
                    this.getIndClientDetCompleted(this, new getIndClientDetCompletedEventArgs(new object[] {
                                    mResult, Termcode, Clientcode, Branchcode, CIvrcode}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getSearchClient
        /// <summary>
        /// Searches clients with lcfilter and SingleClData. The BLL method is getClientSearchMaster
        /// while the service method is getSearchClient, and the zipped result is passed on
        /// untouched.
        /// </summary>
        private void OnGetSearchClientCompleted(string lcfilter, string SingleClData, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    mResult = BllINfo.getClientSearchMaster(lcfilter, SingleClData);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getSearchClient(lcfilter, SingleClData);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getSearchClientCompleted != null))
                {
                    this.getSearchClientCompleted(this, new getSearchClientCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getSearchClientDtls
        /// <summary>
        /// Takes the same inputs as getSearchClient but routes them to getSearchClientDtls on both
        /// branches and reports through its own event. A caller can therefore wait on either search
        /// without the two results arriving on the same handler.
        /// </summary>
        private void OngetSearchClientDtlsCompleted(string lcfilter, string SingleClData, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    mResult = BllINfo.getSearchClientDtls(lcfilter, SingleClData);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getSearchClientDtls(lcfilter, SingleClData);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getSearchClientDtlsCompleted != null))
                {
                    this.getSearchClientDtlsCompleted(this, new getSearchClientDtlsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getClientSearchbyClientCode
        /// <summary>
        /// Searches by client code with lcfilter and lcOption. Both strings go through unchanged,
        /// including null or empty values, and any check on them is left to the business layer or
        /// the service.
        /// </summary>
        private void OngetClientSearchbyClientCodeCompleted(string lcfilter, string lcOption, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    mResult = BllINfo.getClientSearchbyClientCode(lcfilter, lcOption);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getClientSearchbyClientCode(lcfilter, lcOption);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getClientSearchbyClientCodeCompleted != null))
                {
                    this.getClientSearchbyClientCodeCompleted(this, new getClientSearchbyClientCodeCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getISINCodebyScripCode
        /// <summary>
        /// Sends lcfilter alone to getISINCodebyScripCode, which has the same name on both
        /// branches, and reports the clsZipFile through getISINCodebyScripCodeCompleted.
        /// </summary>
        private void OngetISINCodebyScripCodeCompleted(string lcfilter, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    mResult = BllINfo.getISINCodebyScripCode(lcfilter);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getISINCodebyScripCode(lcfilter);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getISINCodebyScripCodeCompleted != null))
                {
                    this.getISINCodebyScripCodeCompleted(this, new getISINCodebyScripCodeCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getDirectClCodedet
        /// <summary>
        /// Passes maincode and directcode to getDirectClCodedet in that order. Because both are
        /// strings, swapping them would still compile and would send each value in the other's
        /// place.
        /// </summary>
        private void OngetDirectClCodedetCompleted(string maincode, string directcode, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllClientInformation BllINfo = new BLL.bllClientInformation(CurrentUserObj);
                    mResult = BllINfo.getDirectClCodedet(maincode, directcode);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.getDirectClCodedet(maincode, directcode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getDirectClCodedetCompleted != null))
                {
                    this.getDirectClCodedetCompleted(this, new getDirectClCodedetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region clientMaster
        /// <summary>
        /// Unlike the client information calls above, the in-process branch here uses
        /// bllMasterCreation and its getClientMaster. The service side is clientMaster, with the
        /// same single tcClientCode argument.
        /// </summary>
        private void OnclientMasterCompleted(string tcClientCode, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllMasterCreation masCreationInfo = new BLL.bllMasterCreation(CurrentUserObj);
                    mResult = masCreationInfo.getClientMaster(tcClientCode);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    mResult = Child.clientMaster(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.clientMasterCompleted != null))
                {
                    this.clientMasterCompleted(this, new clientMasterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        #endregion
        #region getClientCount
        /// <summary>
        /// Packs mResult and vCount into the args for getClientCountCompleted and raises it on the
        /// calling thread. For OngetClientCountCompleted that thread is the UI thread, reached
        /// through the dispatcher.
        /// </summary>
        private void RaisegetClientCountCompleted(Model.clsZipFile mResult, int vCount, System.Exception _Exception, object userState) {
            if ((this.getClientCountCompleted != null))
            {
                this.getClientCountCompleted(this, new getClientCountCompletedEventArgs(new object[] {
                                mResult, vCount}, _Exception, false, userState));
            }
        }
        /// <summary>
        /// Pages client records for master creation, with CurrentRecord and AllRecords choosing
        /// them and vCount returning the count. Its dispatcher lambda hands off to
        /// RaisegetClientCountCompleted instead of building the args inline, so that helper is the
        /// one place to change this event's contents.
        /// </summary>
        private void OngetClientCountCompleted(System.Nullable<int> CurrentRecord, bool AllRecords, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            int vCount = 0;
            try
            {
                if (TwoTier)
                {
                    BLL.bllMasterCreation masCreationInfo = new BLL.bllMasterCreation(CurrentUserObj);
                    mResult = masCreationInfo.getClientCount(CurrentRecord, AllRecords,ref vCount);
                }
                else
                {
                    var Child = ServiceFactory.CreateMasterClient();
                    // The service takes out vCount first, while the BLL takes it by ref last.
                    mResult = Child.getClientCount(out vCount, CurrentRecord, AllRecords);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            // The lambda captures this call's mResult, vCount and _Exception, which no longer
            // change after the try block, so the helper receives them as they stood when the call
            // finished.
            Application.Current.Dispatcher.BeginInvoke(new Action(() => RaisegetClientCountCompleted(mResult, vCount, _Exception, userState)));
        }
        #endregion
    }
}
