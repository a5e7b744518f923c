/*
 * Runs each master-data request either in process or through the remote service, then reports the
 * outcome as a completed event on the WPF dispatcher thread. Every handler follows the same path.
 * In two-tier mode it builds a business-layer object bound to CurrentUserObj and calls it
 * directly; otherwise it gets a fresh master client from ServiceFactory and calls the matching
 * operation synchronously. Any exception is caught and held. The result and the error are then
 * posted with BeginInvoke, and the matching event is raised if it has subscribers.
 */
namespace FenraTo.MasterProxy {
    using System;
    using System.Management;
    using System.Windows;
    using System.ServiceModel;
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

		/// <summary>
		/// Unlike the other handlers, this one has no service branch: it always calls
		/// bllClientInformation. It passes CurrentUserObj only when TwoTier is true and null
		/// otherwise.
		/// </summary>
		private void OnBegetGroupingDetails(int RecordNo, string Clientcode, string GrpCode, object userState)
		{
			// Starts as null so a successful call reports no error; the catch block below is the
			// only place that sets it.
			var _Exception = (Exception)null;
			// Stays null when the call throws, so a subscriber that receives an error also
			// receives a null result.
			Model.clsZipFile mResult = null;
			try
			{

				// The ternary picks the constructor argument, not the route: with TwoTier false
				// the business object is still created and called here, just with a null user
				// object.
				mResult = new BLL.bllClientInformation(TwoTier == true ? CurrentUserObj : null)
				.getGroupingDetails(RecordNo, Clientcode, GrpCode);

			}

			catch (Exception thisException)
			{
				// The exception is stored instead of rethrown, so no failure escapes this method;
				// it reaches callers only through the event arguments.
				_Exception = thisException;

			}
			// Posting to the dispatcher lets handlers run on the UI thread, where WPF allows
			// controls to be touched. BeginInvoke queues the delegate and returns at once, so this
			// method can finish before any handler runs.
			Application.Current.Dispatcher.BeginInvoke((Action)(() =>
			{
				// The subscriber check happens on the dispatcher thread when the queued delegate
				// runs, not when the work finished. If nothing is attached by then, the result and
				// any error are dropped.
				if ((this.getGroupingDetailsCompleted != null))
				{
					// The result is wrapped in a one-element object array. The third argument
					// marks the operation as not cancelled. userState goes back unchanged so a
					// caller can match this event to its request.
					this.getGroupingDetailsCompleted(this, new getGroupingDetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
				}
			}));
		}

        /// <summary>
        /// Takes no input besides userState and loads the data through the business layer or the
        /// service.
        /// </summary>
        private void OnBegingetOtherDetailsMaster(object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            // The try covers both routes, so a failure while creating the client, during the
            // remote call, or inside the business layer ends up in _Exception.
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getOtherDetailsMaster();
                }
                else
                {
                    // A new client comes from ServiceFactory for every request instead of reusing
                    // this proxy instance. The remote operation therefore runs on whatever
                    // endpoint that factory sets up.
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getOtherDetailsMaster();
                }
            }           
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            // Posting happens only after the try/catch is done, so the lambda captures the final
            // values of mResult and _Exception.
            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getOtherDetailsMasterCompleted != null))
                {
                    this.getOtherDetailsMasterCompleted(this, new getOtherDetailsMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// The two routes call differently spelled members, GetFirmBehviour in process and
		/// getFirmBehaviour on the service, and both results feed the same
		/// getFirmBehaviourCompleted event.
		/// </summary>
		private void OnBegingetFirmBehaviour(object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                // Only a flag equal to true takes the in-process route; any other value sends the
                // request to the service.
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).GetFirmBehviour();
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getFirmBehaviour();
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getFirmBehaviourCompleted != null))
                {
                    this.getFirmBehaviourCompleted(this, new getFirmBehaviourCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// Same shape as the handlers above: the returned archive object is passed to subscribers
		/// as is, without being inspected or unpacked here.
		/// </summary>
		private void OnBegingetLabelidentifier(object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getLabelidentifier();
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getLabelidentifier();
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            // A failed request and an empty result can both show up as a null result; only the
            // exception argument tells them apart.
            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getLabelidentifierCompleted != null))
                {
                    this.getLabelidentifierCompleted(this, new getLabelidentifierCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// Loads the record identified by RecordNo; both routes take the client code by reference
		/// alongside the record number.
		/// </summary>
		private void OnBegingetEditRec(int RecordNo, object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            // Set to an empty string because a ref argument must be definitely assigned before the
            // call. The callee may replace it, but the value stays in this method.
            string Clientcode = "";
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getEditRec(RecordNo, ref Clientcode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getEditRec(RecordNo, ref Clientcode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getEditRecCompleted != null))
                {
                    // The event carries only the archive result, so a subscriber cannot read the
                    // client code filled in during the call.
                    this.getEditRecCompleted(this, new getEditRecCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }
		
		/// <summary>
		/// The two routes use different member names, getDematDetails in process and
		/// DematMasterCheck on the service, but both receive the client code and the DP details
		/// object in the same order.
		/// </summary>
		private void OnBeginDematMasterCheck(string lcClientcode, Model.DPDetailsSC listDpDetails, object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    // listDpDetails is forwarded without a null check; if a null makes the
                    // business layer or the service throw, the exception is reported through the
                    // event.
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getDematDetails(lcClientcode, listDpDetails);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.DematMasterCheck(lcClientcode, listDpDetails);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.DematMasterCheckCompleted != null))
                {
                    this.DematMasterCheckCompleted(this, new DematMasterCheckCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Checks by client code and terminal code, forwarded in that order on both routes.
        /// </summary>
        private void OnBegingetDuplicateClient(string ClientCode, string TerminalCode, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    // The in-process member is getDuplicateDetails while the service operation is
                    // getDuplicateClient; both results go to getDuplicateClientCompleted.
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getDuplicateDetails(ClientCode, TerminalCode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getDuplicateClient(ClientCode, TerminalCode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getDuplicateClientCompleted != null))
                {
                    this.getDuplicateClientCompleted(this, new getDuplicateClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// Sends only PanCardNo; the same argument reaches getDuplicatePan in process or
		/// getDuplicatePanCard on the service.
		/// </summary>
		private void OnBegingetDuplicatePanCard(string PanCardNo, object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getDuplicatePan(PanCardNo);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getDuplicatePanCard(PanCardNo);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getDuplicatePanCardCompleted != null))
                {
                    this.getDuplicatePanCardCompleted(this, new getDuplicatePanCardCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Takes the same two codes as the duplicate-client handler but calls a separate operation
        /// and raises its own completed event, so the two checks can run side by side without their
        /// results mixing.
        /// </summary>
        private void OnBegingetDuplicateTerminal(string ClientCode, string TerminalCode, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getDuplicateTerminal(ClientCode, TerminalCode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getDuplicateTerminal(ClientCode, TerminalCode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getDuplicateTerminalCompleted != null))
                {
                    this.getDuplicateTerminalCompleted(this, new getDuplicateTerminalCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// Loads data for RecordNo; the client code is a second output of the call on both routes.
		/// </summary>
		private void OnBegingetJointHolderDetails(int RecordNo, object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            // Must be assigned before the service route passes it by ref. The in-process route
            // passes it as out, which must overwrite it whatever its starting value.
            string Clientcode = "";
            try
            {
                if (TwoTier == true)
                {
                    // The in-process call uses out while the service call uses ref. Each route
                    // must keep the modifier its member signature declares, or the code will not
                    // compile.
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getJointHolderDetail(RecordNo, out Clientcode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getJointHolderDetails(RecordNo, ref Clientcode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getJointHolderDetailsCompleted != null))
                {
                    this.getJointHolderDetailsCompleted(this, new getJointHolderDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Looks up by TerminalCode alone; two-tier calls getClientCodeTerm and the service calls
        /// getClientCodeTermcode.
        /// </summary>
        private void OnBegingetClientCodeTermcode(string TerminalCode, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getClientCodeTerm(TerminalCode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getClientCodeTermcode(TerminalCode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getClientCodeTermcodeCompleted != null))
                {
                    this.getClientCodeTermcodeCompleted(this, new getClientCodeTermcodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// TabOption goes last, after the ref client code, on both routes, so the argument order
		/// must stay RecordNo, Clientcode, TabOption.
		/// </summary>
		private void OnBegingetFatcaDetails(int RecordNo, string TabOption, object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            // Starts empty because it is passed by ref; any code the callee writes back is not
            // forwarded in the event.
            string Clientcode = "";
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getFatcaDetails(RecordNo, ref Clientcode, TabOption);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getFatcaDetails(RecordNo, ref Clientcode , TabOption);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getFatcaDetailsCompleted != null))
                {
                    this.getFatcaDetailsCompleted(this, new getFatcaDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Fetches by client code. The in-process member is getScanImage in lower case, while the
        /// service operation and event are GetScanImage.
        /// </summary>
        private void OnBeginGetScanImage(string Clientcode, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getScanImage(Clientcode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.GetScanImage(Clientcode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.GetScanImageCompleted != null))
                {
                    this.GetScanImageCompleted(this, new GetScanImageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

		/// <summary>
		/// Both routes receive RecordNo and Clientcode unchanged, in the same order.
		/// </summary>
		private void OnBegingetCentralKycDetails(int RecordNo, string Clientcode, object userState)
		{
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllClientInformation(CurrentUserObj).getCentralKycDetails(RecordNo,Clientcode);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getCentralKycDetails(RecordNo, Clientcode);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getCentralKycDetailsCompleted != null))
                {
                    this.getCentralKycDetailsCompleted(this, new getCentralKycDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Uses bllScanUploadDetails instead of bllClientInformation for the in-process route; the
        /// integer selector and the string go through unchanged on both routes.
        /// </summary>
        private void OnBegingetScanUploadMasterDetails(int tnAngleSelection, string tcMainString, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllScanUploadDetails(CurrentUserObj).GetScanUploadMasters(tnAngleSelection,tcMainString);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getScanUploadMasterDetails(tnAngleSelection, tcMainString);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getScanUploadMasterDetailsCompleted != null))
                {
                    this.getScanUploadMasterDetailsCompleted(this, new getScanUploadMasterDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Sends the criteria object and UserAction. Unlike most handlers here, the result is a
        /// string, not an archive object.
        /// </summary>
        private void OnBeginUdateScanUpload(Model.getClientListCrietria objGetClientListCrietria, string UserAction, object userState)
        {
            var _Exception = (Exception)null;
            // Typed as string, so the one-element result array holds a string or null, and
            // subscribers must read it as such.
            string mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    // The in-process member is getScanUpload while the service operation is
                    // UdateScanUpload; both return the string passed to UdateScanUploadCompleted.
                    mResult = new BLL.bllScanUploadDetails(CurrentUserObj).getScanUpload(objGetClientListCrietria, UserAction);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.UdateScanUpload(objGetClientListCrietria, UserAction);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.UdateScanUploadCompleted != null))
                {
                    this.UdateScanUploadCompleted(this, new UdateScanUploadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Fetches one item by client code and DocumentID; both routes receive the two strings in
        /// the same order.
        /// </summary>
        private void OnBeginGetScanUploadImage(string Clientcode, string DocumentID, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllScanUploadDetails(CurrentUserObj).getScanImageUpload(Clientcode,DocumentID);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.GetScanUploadImage(Clientcode, DocumentID);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.GetScanUploadImageCompleted != null))
                {
                    this.GetScanUploadImageCompleted(this, new GetScanUploadImageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Takes a getClientListCrietria object, the same type the UdateScanUpload handler takes,
        /// and returns an archive object instead of a string.
        /// </summary>
        private void OnBeginGetScanImageDetails(Model.getClientListCrietria objGetClientListCrietria, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllScanUploadDetails(CurrentUserObj).GetScanImageDetails(objGetClientListCrietria);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.GetScanImageDetails(objGetClientListCrietria);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.GetScanImageDetailsCompleted != null))
                {
                    this.GetScanImageDetailsCompleted(this, new GetScanImageDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Takes no input and uses bllSubBrokVariation in process. Every business object here is
        /// created for one call and not kept.
        /// </summary>
        private void OnBegingetSubBrokMasterDetail(object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
         
            // Any failure in creating the business object is caught here as well, since
            // construction happens inside the try.
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllSubBrokVariation(CurrentUserObj).getSubBrokMasterDetails();
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getSubBrokMasterDetail();
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getSubBrokMasterDetailCompleted != null))
                {
                    this.getSubBrokMasterDetailCompleted(this, new getSubBrokMasterDetailCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Forwards Cbranchcode, lcFilter and Criteria in that order; both routes take the same
        /// positional signature, so reordering them changes what each side receives.
        /// </summary>
        private void OnBegingetSubBrokFillMaster(string Cbranchcode, string lcFilter, string Criteria, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllSubBrokVariation(CurrentUserObj).getSubBrokFillMaster(Cbranchcode,lcFilter,Criteria);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.getSubBrokFillMaster(Cbranchcode, lcFilter, Criteria);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.getSubBrokFillMasterCompleted != null))
                {
                    this.getSubBrokFillMasterCompleted(this, new getSubBrokFillMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Sends a SubBrokerageDetailSC and UserAction and returns a string. The in-process member
        /// is GetSubBrokVarUpdate, while the service operation is GetSubBrokVariation.
        /// </summary>
        private void OnBeginGetSubBrokVariation(Model.SubBrokerageDetailSC vUccParam, string UserAction, object userState)
        {
            var _Exception = (Exception)null;
            // A string result, as in the scan-upload update handler, so
            // GetSubBrokVariationCompleted subscribers receive a string or null.
            string mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.bllSubBrokVariation(CurrentUserObj).GetSubBrokVarUpdate(vUccParam, UserAction);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.GetSubBrokVariation(vUccParam, UserAction);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.GetSubBrokVariationCompleted != null))
                {
                    this.GetSubBrokVariationCompleted(this, new GetSubBrokVariationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }

        /// <summary>
        /// Uses BLLGlobalSettings in process and forwards selectionCriteria unchanged on both
        /// routes.
        /// </summary>
        private void OnBeginGetGlobalSelectionDetails(string selectionCriteria, object userState)
        {
            var _Exception = (Exception)null;
            Model.clsZipFile mResult = null;
            MasterServiceClient objectreguest;
            try
            {
                if (TwoTier == true)
                {
                    mResult = new BLL.BLLGlobalSettings(CurrentUserObj).GetGlobalSelectionDetails(selectionCriteria);
                }
                else
                {
                    objectreguest = ServiceFactory.CreateMasterClient();
                    mResult = objectreguest.GetGlobalSelectionDetails(selectionCriteria);
                }
            }
            catch (Exception thisException)
            {
                _Exception = thisException;
            }

            // The post happens whether or not the call succeeded, so every request produces at
            // most one GetGlobalSelectionDetailsCompleted event, and only if a subscriber is
            // attached when the delegate runs.
            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if ((this.GetGlobalSelectionDetailsCompleted != null))
                {
                    this.GetGlobalSelectionDetailsCompleted(this, new GetGlobalSelectionDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }
            }));

        }
	}
}
