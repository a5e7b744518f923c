// Moved here from MasterServiceClient.DealerBranchAsync.cs: calls of another version (setup dividend reference, web portal
// brokerage, web authentication) whose operations, and for three of them parameter types, no file declares;
// no screen calls them. This piece stays pending (MasterProxy/Pending.props).
namespace FenraTo.MasterProxy {
    using System;
    public partial class MasterServiceClient {

        /// <remarks/>
        public void GetSetupDividendReferenceUpdateAsync(FenraTo.MasterProxy.SetupDividendReferenceParam vSetupDividendReferenceParam, string UserAction) {
			// Unlike methods that start a background task, the whole body is queued with
			// BeginInvoke: the method returns at once, the BLL or service call later runs on the
			// UI thread and occupies it for its duration, and the Completed event is raised at the
			// end of that same action.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{


				// Declared inside the action so each queued call has its own error and result; on
				// failure mResult stays null.
				Exception _Exception = null;
				string mResult = null;
				try
				{

					// TwoTier and CurrentUserObj are read when the dispatcher runs the action, not
					// when this method is called.
					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).GetSetupDividendReferenceUpdate(vSetupDividendReferenceParam, UserAction);
					}
					else
					{
							// Each remote call gets a new client from ServiceFactory; this
							// instance is only the event sender.
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetSetupDividendReferenceUpdate(vSetupDividendReferenceParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				// There is no userState parameter, so handlers always get null as UserState and
				// cannot tell overlapping update calls apart by it.
				if ((this.GetSetupDividendReferenceUpdateCompleted != null))
					this.GetSetupDividendReferenceUpdateCompleted(this, new GetSetupDividendReferenceUpdateCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }

        /// <remarks/>
        public void GetWebPortalBrokerageParaUpdateAsync(FenraTo.MasterProxy.WebPortalBrokerageParam vWebPortalBrokerageParam, string UserAction) {
			// Same flow as GetSetupDividendReferenceUpdateAsync, with bllWebPortalBrokerage in
			// process and one string result.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				string mResult = null;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalBrokerage(CurrentUserObj).GetWebPortalBrokerageParaUpdate(vWebPortalBrokerageParam, UserAction);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetWebPortalBrokerageParaUpdate(vWebPortalBrokerageParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetWebPortalBrokerageParaUpdateCompleted != null))
					this.GetWebPortalBrokerageParaUpdateCompleted(this, new GetWebPortalBrokerageParaUpdateCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }

        /// <remarks/>
        public void GetWebAuthenticationMasterUpdateAsync(FenraTo.MasterProxy.WebPortalAuthenticationParam vWebPortalAuthenticationParam, string UserAction) {
			// Same flow again for the authentication record, through bllWebPortalAuthentication,
			// with one string result.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				string mResult = null;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalAuthentication(CurrentUserObj).GetWebAuthenticationMasterUpdate(vWebPortalAuthenticationParam, UserAction);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetWebAuthenticationMasterUpdate(vWebPortalAuthenticationParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetWebAuthenticationMasterUpdateCompleted != null))
					this.GetWebAuthenticationMasterUpdateCompleted(this, new GetWebAuthenticationMasterUpdateCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }


        /// <remarks/>
        public void GetSetupDividendReferenceMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState) {
			// The only method here that takes a userState and passes it to the args, so its
			// callers can match completions to requests.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				// Both counts start at 0 and are boxed into the results, so after a failure
				// handlers see 0 for each, not null.
				int vCount = 0;
				int SearchRecNo = 0;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						// The BLL method takes its arguments in a different order from the service
						// operation, with the two out values in separate positions, so each path
						// has its own argument list and the pairing must be kept right when either
						// signature changes.
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).GetSetupDividendReferenceMaster(vRecordnumber, AllRecords, out vCount, SearchRecord, lcOownCode, tcOptionType, out SearchRecNo);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						// The service form puts both out values first, then the five inputs in the
						// order this method received them.
						mResult = lMasterProxy.GetSetupDividendReferenceMaster(out vCount, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				// Results order: zip payload, vCount, then SearchRecNo.
				if ((this.GetSetupDividendReferenceMasterCompleted != null))
					this.GetSetupDividendReferenceMasterCompleted(this, new GetSetupDividendReferenceMasterCompletedEventArgs(new object[] {
									mResult,
									vCount,
									SearchRecNo}, _Exception, false, userState));
			}));
        }
        /// <remarks/>
        public void GetSetupDividendReferenceDetailsAsync() {
			// The role-button names are stored in the instance field RoleButton as well as sent
			// with the event, so after a successful call the field holds that list until the next
			// such call overwrites it.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{
				List<string> lcArray1 = new List<string>();


				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// The BLL path writes into the RoleButtonArrey field through out and then
						// copies it into a new List, so RoleButton and RoleButtonArrey do not
						// share storage; if the out value is null the List constructor throws
						// ArgumentNullException, which the catch reports as the error.
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).GetSetupDividendReferenceDetails(out this.RoleButtonArrey);
						this.RoleButton = new List<string>(this.RoleButtonArrey);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();

						// The service path's out list replaces lcArray1 and is assigned to
						// RoleButton by reference, with no copy.
						mResult = lMasterProxy.GetSetupDividendReferenceDetails(out lcArray1);
						this.RoleButton = lcArray1;
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				// The args receive the RoleButton field as it is at raise time, which within this
				// single dispatched action is the value just set.
				if ((this.GetSetupDividendReferenceDetailsCompleted != null))
					this.GetSetupDividendReferenceDetailsCompleted(this, new GetSetupDividendReferenceDetailsCompletedEventArgs(new object[] {
									mResult,
									this.RoleButton}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void SearchSetupDividendReferenceAsync(string lcSearchstring, string lcSubString) {
			// Forwards the two search strings to either path and yields one result, the zip
			// payload.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{


				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).SearchSetupDividendReference(lcSearchstring, lcSubString);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;

						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.SearchSetupDividendReference(lcSearchstring, lcSubString);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.SearchSetupDividendReferenceCompleted != null))
					this.SearchSetupDividendReferenceCompleted(this, new SearchSetupDividendReferenceCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateDividendAgreementAsync(string lcMainCode) {
			// Returns a bool from either path; mResult starts false, so a failed call reports
			// false together with the error, and a handler must check the error to tell a failure
			// from a real false.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				bool mResult = false;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).ValidateDividendAgreement(lcMainCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateDividendAgreement(lcMainCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.ValidateDividendAgreementCompleted != null))
					this.ValidateDividendAgreementCompleted(this, new ValidateDividendAgreementCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateDividendReferenceRemovalAsync(string lcMainCode) {
			// Same bool pattern as ValidateDividendAgreementAsync, with lcMainCode sent to the
			// removal check.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				bool mResult = false;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).ValidateDividendReferenceRemoval(lcMainCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateDividendReferenceRemoval(lcMainCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.ValidateDividendReferenceRemovalCompleted != null))
					this.ValidateDividendReferenceRemovalCompleted(this, new ValidateDividendReferenceRemovalCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateExchangeRemovalAsync(string lcScripcode, string lcMaincode, string lcSettlementNo, string lcExchangeCode, string tcSeriesCode) {
			// Bool check run in process through bllSetupDividendReferenceMaster or remotely; false
			// on failure.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				bool mResult = false;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).ValidateExchangeRemoval(lcScripcode, lcMaincode, lcSettlementNo, lcExchangeCode, tcSeriesCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateExchangeRemoval(lcScripcode, lcMaincode, lcExchangeCode, tcSeriesCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.ValidateExchangeRemovalCompleted != null))
					this.ValidateExchangeRemovalCompleted(this, new ValidateExchangeRemovalCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateExchangeCsvDuplicateAsync(string lcScripcode, string lcExchangeCode, string tcSeriesCode) {
			// Unlike the other validators, this one returns a string, which is null when the call
			// throws.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				string mResult = null;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).ValidateExchangeCsvDuplicate(lcScripcode, lcExchangeCode, tcSeriesCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateExchangeCsvDuplicate(lcScripcode, lcExchangeCode, tcSeriesCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.ValidateExchangeCsvDuplicateCompleted != null))
					this.ValidateExchangeCsvDuplicateCompleted(this, new ValidateExchangeCsvDuplicateCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateBrokerageSettNoAsync(int tnSettnoSearch) {
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				// The result is an int that starts at 0, so a failure reports 0 alongside the
				// error.
				int mResult = 0;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).ValidateBrokerageSettNoAsync(tnSettnoSearch);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateBrokerageSettNo(tnSettnoSearch);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.ValidateBrokerageSettNoCompleted != null))
					this.ValidateBrokerageSettNoCompleted(this, new ValidateBrokerageSettNoCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void WebBrokerageServiceDeleAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) {
			// Neither path returns a value, so only success or failure of the delete is reported.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				try
				{
					if (this.TwoTier)
					{
						new BLL.bllWebPortalBrokerage(CurrentUserObj).WebBrokerageServiceDele(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						lMasterProxy.WebBrokerageServiceDele(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				// AsyncCompletedEventArgs takes the error, a cancelled flag (false here) and a
				// null user state; with no result slot, Error is the only thing a handler can
				// inspect.
				if ((this.WebBrokerageServiceDeleCompleted != null))
					this.WebBrokerageServiceDeleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, null));
			}));
        }
        /// <remarks/>
        public void getWebPortalBrokOtherDtlsAsync() {
			// Same role-button handling as GetSetupDividendReferenceDetailsAsync: the fetched
			// names end up in the RoleButton field and are also sent as the second result.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{
				// Left unassigned because the service path's out argument must assign it before it
				// is read.
				List<string> lcArray1;

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						// Writes through out into the shared RoleButtonArrey field, then copies
						// into a new RoleButton list, as the dividend details call does.
						mResult = new BLL.bllWebPortalBrokerage(CurrentUserObj).getWebPortalBrokOtherDtls(out this.RoleButtonArrey);
						this.RoleButton = new List<string>(this.RoleButtonArrey);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.getWebPortalBrokOtherDtls(out lcArray1);
						this.RoleButton = lcArray1;
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.getWebPortalBrokOtherDtlsCompleted != null))
					this.getWebPortalBrokOtherDtlsCompleted(this, new getWebPortalBrokOtherDtlsCompletedEventArgs(new object[] {
									mResult,
									this.RoleButton}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void GetWebPortalBrokrageParaViewAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) {
			// Six key values, forwarded in the same order to both paths, select the brokerage
			// record to show; the result is the zip payload.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalBrokerage(CurrentUserObj).GetWebPortalBrokrageParaView(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetWebPortalBrokrageParaView(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);

					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetWebPortalBrokrageParaViewCompleted != null))
					this.GetWebPortalBrokrageParaViewCompleted(this, new GetWebPortalBrokrageParaViewCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void GetWebPortalBrokrageParaEditAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) {
			// Takes the same six keys as the view call but fetches through
			// GetWebPortalBrokrageParaEdit; one zip payload result.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalBrokerage(CurrentUserObj).GetWebPortalBrokrageParaEdit(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetWebPortalBrokrageParaEdit(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetWebPortalBrokrageParaEditCompleted != null))
					this.GetWebPortalBrokrageParaEditCompleted(this, new GetWebPortalBrokrageParaEditCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void WebAuthenticationDeleAsync(string tcClientcode) {
			// Deletes by client code through either path and reports completion with no result,
			// like WebBrokerageServiceDeleAsync.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				try
				{

					if (this.TwoTier)
					{
						new BLL.bllWebPortalAuthentication(CurrentUserObj).WebAuthenticationDele(tcClientcode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						lMasterProxy.WebAuthenticationDele(tcClientcode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.WebAuthenticationDeleCompleted != null))
					this.WebAuthenticationDeleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, null));
			}));
        }
        /// <remarks/>
        public void GetWebAuthenticationMasterViewAsync(string lcClientCode) {
			// Fetches the authentication record for lcClientCode for display; one zip payload
			// result, null on failure.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalAuthentication(CurrentUserObj).GetWebAuthenticationMasterView(lcClientCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetWebAuthenticationMasterView(lcClientCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetWebAuthenticationMasterViewCompleted != null))
					this.GetWebAuthenticationMasterViewCompleted(this, new GetWebAuthenticationMasterViewCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void GetWebAuthenticationMasterEditAsync(string lcClientCode) {
			// Edit counterpart of GetWebAuthenticationMasterViewAsync, with the same single input
			// and result shape.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalAuthentication(CurrentUserObj).GetWebAuthenticationMasterEdit(lcClientCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetWebAuthenticationMasterEdit(lcClientCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetWebAuthenticationMasterEditCompleted != null))
					this.GetWebAuthenticationMasterEditCompleted(this, new GetWebAuthenticationMasterEditCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateWebAuthenDuplicateAsync(string lcClientCode) {
			// Bool duplicate check on lcClientCode; false on failure, so the error has to be
			// checked first.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				bool mResult = false;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalAuthentication(CurrentUserObj).ValidateWebAuthenDuplicate(lcClientCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateWebAuthenDuplicate(lcClientCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.ValidateWebAuthenDuplicateCompleted != null))
					this.ValidateWebAuthenDuplicateCompleted(this, new ValidateWebAuthenDuplicateCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
        /// <remarks/>
        public void ValidateWebAuthenRemovalAsync(string lcClientCode) {
			// Bool removal check on lcClientCode, with the same default of false on failure.
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{

				Exception _Exception = null;
				bool mResult = false;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllWebPortalAuthentication(CurrentUserObj).ValidateWebAuthenRemoval(lcClientCode);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.ValidateWebAuthenRemoval(lcClientCode);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				// The event is raised after the try inside the dispatched action, so a handler
				// that throws does so on the UI thread and is not caught here.
				if ((this.ValidateWebAuthenRemovalCompleted != null))
					this.ValidateWebAuthenRemovalCompleted(this, new ValidateWebAuthenRemovalCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }
    }
}
