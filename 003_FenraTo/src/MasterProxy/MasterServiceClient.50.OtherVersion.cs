// Moved here from MasterServiceClient.50.cs: three update calls of another version whose parameter types and
// operations no file declares and no screen calls. This piece stays pending (MasterProxy/Pending.props).
namespace FenraTo.MasterProxy {
    using System;
    public partial class MasterServiceClient {

        /// <remarks/>
        public void GetSetupDividendReferenceUpdateAsync(FenraTo.MasterProxy.SetupDividendReferenceParam vSetupDividendReferenceParam, string UserAction) {
			System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
			{


				Exception _Exception = null;
				string mResult = null;
				try
				{

					if (this.TwoTier)
					{
						mResult = new BLL.bllSetupDividendReferenceMaster(CurrentUserObj).GetSetupDividendReferenceUpdate(vSetupDividendReferenceParam, UserAction);
					}
					else
					{
							MasterProxy.MasterServiceClient lMasterProxy = null;
						lMasterProxy = ServiceFactory.CreateMasterClient();
						mResult = lMasterProxy.GetSetupDividendReferenceUpdate(vSetupDividendReferenceParam, UserAction);
					}
				}
				catch (Exception lexec)
				{
					_Exception = lexec;
				}
				if ((this.GetSetupDividendReferenceUpdateCompleted != null))
					this.GetSetupDividendReferenceUpdateCompleted(this, new GetSetupDividendReferenceUpdateCompletedEventArgs(new object[] {
									mResult}, _Exception, false, null));
			}));
        }

        /// <remarks/>
        public void GetWebPortalBrokerageParaUpdateAsync(FenraTo.MasterProxy.WebPortalBrokerageParam vWebPortalBrokerageParam, string UserAction) {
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

    }
}
