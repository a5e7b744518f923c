/*
 * Refreshes offline order-entry data on a background task and reports the outcome on the WPF
 * dispatcher thread. When IsLocalCall is set, RefereshDataAsync uses the in-process business layer
 * if TwoTier is set, or a fresh service client otherwise. It then raises
 * OnLocaloffline_RefreshOfflineDataCompleted with the result or the caught exception.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    using System.Threading.Tasks;
    using System.Collections.Generic;
    using System.Windows;
    using System.ServiceModel;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        // Set by the caller when the refresh is to run; RefereshDataAsync does nothing otherwise.
        public bool IsLocalCall { get; set; }

        public event EventHandler<RefreshOfflineDataCompletedEventArgs> OnLocaloffline_RefreshOfflineDataCompleted;

        public void RefereshDataAsync(System.DateTime previuosDate, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    // This stays null if the call throws, so handlers must check the error first.
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // Locally this is RefereshData, while the service operation is
                            // RefreshOfflineData. Both receive the same previous date.
                            mResult = new BLL.bllOfflineOrderEntry(this.CurrentUserObj).RefereshData(previuosDate);
                        }
                        else
                        {
                            // A new client is made for each call, so refreshes never share a
                            // channel.
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.RefreshOfflineData(previuosDate);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    // BeginInvoke does not wait for handlers, so the task ends before they run,
                    // and the subscription is read only when the queued work runs.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Cancelled is always false, and the result is the only array slot.
                        OnLocaloffline_RefreshOfflineDataCompleted?.Invoke(this, new RefreshOfflineDataCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
    }
}
