/*
 * A WCF endpoint behavior that, when applied on the client side, adds a message inspector to each
 * outgoing request. The inspector holds a modUser snapshot of the application's login globals,
 * CurrentCompany and CurrentUser settings. It serializes that snapshot into a header named
 * "Identity". The snapshot is built once, when ApplyClientBehavior runs, so later changes to those
 * globals are not seen by a client already set up.
 */
using System;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.ServiceModel.Channels;
using System.ServiceModel;
using Model;
using System.Windows;
using Serialization;

namespace FenraTo
{
    public class LdCustomBehavior : IEndpointBehavior
    {
        #region IEndpointBehavior Members

        public void AddBindingParameters(ServiceEndpoint endpoint, BindingParameterCollection bindingParameters)
        {

        }

        /// <summary>
        /// Builds a new modUser on each call from App, CurrentCompany and CurrentUser. Blank
        /// correspondence addresses become a single space, and both sender-email fields are empty
        /// strings.
        /// </summary>
        public Model.modUser getModUser()
        {
            modUser loValues = new modUser()
            {
                UserName = ((App)Application.Current).gcUserid,
                DataString = ((App)Application.Current).gcDataString,
                Password = ((App)Application.Current).gcUserPass,
                FirmNumber = ((App)Application.Current).gcFirmnumber,
                FinancialYear = ((App)Application.Current).gcFinancialYear,
                CINNumber = CurrentCompany.CiNumber,
                BranchID = CurrentCompany.BranchId,
                CompanyAddress1 = CurrentCompany.address1,
                CompanyAddress2 = CurrentCompany.address2,
                TelnoFen = CurrentCompany.Telnofen,
                CorrAddres1 = string.IsNullOrWhiteSpace(CurrentCompany.CorrAddress1) ? " " : CurrentCompany.CorrAddress1,
                CorrAddress2 = string.IsNullOrWhiteSpace(CurrentCompany.CorrAddress2) ? " " : CurrentCompany.CorrAddress2,
                FromEmailAddress = "",
                FromEmailDisplayName = "",
                cLoginComputer = ((App)Application.Current).cLoginComputer,
                OleClass = CurrentUser.OleClass,
                gRptSetting = CurrentCompany.gRptSetting,
                Commodity = CurrentCompany.Commodity,
                lcLicVal = ((App)Application.Current).lcLicVal,
                PANNumber = CurrentCompany.PANNumber,
                MyUri = ((App)Application.Current).Host.ToLower(),
                IsNsdlAuthoriseUser = ((App)Application.Current).gcNsdlAuthoriseUser,
                ShowRunDate = CurrentCompany.ShowRunDate,
                ShowRunTime = CurrentCompany.ShowRunTime,
                IgnoreDecimal = CurrentCompany.IgnoreDecimal,
                dLicencedt = CurrentCompany.dLicencedt

            };
            return loValues;

        }

        public void ApplyClientBehavior(ServiceEndpoint endpoint, ClientRuntime clientRuntime)
        {

            // The snapshot is taken here, once per endpoint the behavior is applied to.
            clientRuntime.MessageInspectors.Add(new LdMessageInspector(getModUser()));
        }

        public void ApplyDispatchBehavior(ServiceEndpoint endpoint, EndpointDispatcher endpointDispatcher)
        {

        }

        public void Validate(ServiceEndpoint endpoint)
        {
        }
        #endregion
    }
    public class LdMessageInspector : IClientMessageInspector
    {
        #region CustomerTokenProvider

        private Model.modUser mCurrUser = null;
        /// <summary>
        /// The getter throws when no user is set, but the setter accepts null, so the constructor
        /// stores whatever it is given.
        /// </summary>
        public Model.modUser CurrUserObj
        {
            get
            {
                if (mCurrUser == null)
                {
                    throw new Exception("Cannnot make a Server Request.Please pass valid UserTokens");
                }
                return mCurrUser;
            }
            set
            {
                mCurrUser = value;
            }
        }

        #endregion

        public LdMessageInspector(Model.modUser vCurrUserObj)
        {
            CurrUserObj = vCurrUserObj;
        }

        #region IClientMessageInspector Members

        public void AfterReceiveReply(ref System.ServiceModel.Channels.Message reply, object correlationState)
        {

        }
        /// <summary>
        /// Each request gets the serialized user wrapped in a ListContainer, added as an "Identity"
        /// header under a fixed namespace. Returning null passes no correlation state to
        /// AfterReceiveReply.
        /// </summary>
        public object BeforeSendRequest(ref System.ServiceModel.Channels.Message request, System.ServiceModel.IClientChannel channel)
        {

            ListContainer loListContainer = new ListContainer();
            loListContainer.ListItem = Server.Serialize(mCurrUser);
            MessageHeader loHeader = MessageHeader.CreateHeader("Identity", "SolvoRa", loListContainer);
            request.Headers.Add(loHeader);

            return null;
        }
        #endregion

    }

}
