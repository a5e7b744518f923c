using System;
using System.Collections.Generic;

namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Runs the lookup on a thread-pool thread and reports through getMasterDetCompleted, so
        /// the caller returns at once. The business-layer path gets an empty option name.
        /// </summary>
        public void GetMasterDetailsAsync(string tcSelection, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					// TwoTier picks an in-process call to the business layer over a call to the
					// remote service.
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).GetMasterDetails(tcSelection, "");
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getMasterDet(tcSelection);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				// BeginInvoke queues the handler on the UI dispatcher without blocking the worker,
				// so handlers can update the UI.
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getMasterDetCompleted != null)) {
						// Cancelled is always false here.
						this.getMasterDetCompleted(this, new getMasterDetCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        /// <summary>
        /// Same flow as the one-argument overload, but it passes vOptionName through and raises
        /// getCommonMasterDetailsCompleted instead.
        /// </summary>
        public void GetMasterDetailsAsync(string tcSelection, string vOptionName, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).GetMasterDetails(tcSelection, vOptionName);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getCommonMasterDetails(tcSelection, vOptionName);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getCommonMasterDetailsCompleted != null)) {
						this.getCommonMasterDetailsCompleted(this, new getCommonMasterDetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
    }
}
