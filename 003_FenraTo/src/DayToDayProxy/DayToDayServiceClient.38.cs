namespace FenraTo.DayToDayProxy {
    using System;
    using System.Threading.Tasks;
    using System.Collections.Generic;
    using System.Windows;
    using System.ServiceModel;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        public void RefereshDataAsync(System.DateTime previuosDate, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.RefreshOfflineData(previuosDate);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocaloffline_RefreshOfflineDataCompleted?.Invoke(this, new RefreshOfflineDataCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
    }
}
