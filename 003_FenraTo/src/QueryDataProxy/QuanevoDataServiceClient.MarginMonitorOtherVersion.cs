/*
 * Fetches margin-monitor dates for a start and end date without blocking the caller. The work runs
 * on a thread-pool thread, and TwoTier chooses between the in-process business layer and a remote
 * service client. The resulting DataSet, or the exception caught along the way, is then handed
 * back on the UI dispatcher through GetMarginMonitorDatesCompleted.
 */
namespace FenraTo.QueryDataProxy
{
    using System;
    using System.Data;
    using System.ServiceModel;
    using System.Threading;
    using System.Windows;
    using DevExpress.Xpf.NavBar;
    using Model;
    using System.Collections.Generic;

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QueryDataProxy.QuanevoDataService>, QueryDataProxy.QuanevoDataService
    {
        #region GetMarginMonitorDates - Srno 9011
        /// <summary>
        /// To Get StartDate, EndDate, CurrentDate from bll based on date 
        /// </summary>
        public void GetMarginMonitorDates(DateTime tdStartDate, DateTime tdEndDate, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
             {
                 Exception _Exception = null;
                 DataSet mResult = null;
                 try
                 {
                     if (TwoTier)
                     {
                         mResult = new BLL.bllMarRiskMonitor(CurrentUserObj).GetMarginMonitorDates(tdStartDate, tdEndDate);
                     }
                     else
                     {
                         var client = ServiceFactory.CreateQuanevoDataClient();
                         mResult = client.GetMarginMonitorDates(tdStartDate, tdEndDate);
                     }
                 }
                 catch (Exception ex)
                 {
                     _Exception = ex;
                 }
                 // The DataSet travels back in a one-element object array. If the fetch threw,
                 // mResult is still null and the exception goes into the event args instead of
                 // being rethrown. The cancelled flag is always false.
                 Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                 {
                     if (this.GetMarginMonitorDatesCompleted != null)
                         this.GetMarginMonitorDatesCompleted(this, new QueryDataProxy.GetMarginMonitorDatesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                 }));
             });               
        }
        #endregion
    }
}
