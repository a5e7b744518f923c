namespace FenraTo.MainReportProxy
{
    using System;
    using System.Windows;
    using Model;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        #region Margin Account Status


        /// <summary>
        /// Starts the margin client digital list in the background and reports it through
        /// MarginclientdigitallistCompleted. The method returns at once, so the caller must
        /// subscribe to the event before calling. userState is passed through unchanged so a
        /// handler can tell overlapping calls apart.
        /// </summary>
        public void MarginclientdigitallistAsync(DateTime tdTransactiondate, DateTime tdTranlessdate,
            int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm,
            string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced,
            int tnPrintonlyFailures, int tnIgnoreinstitution, DateTime tdVardate, int tnSegment, object userState = null)
        {
            // TwoTier selects where the work runs. When it is true, the business layer runs in
            // this process as the current user. Otherwise the call goes through a report service
            // client made by ServiceFactory. Both branches raise the same event with the same
            // result layout.
            if (TwoTier)
            { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            else
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The client is created inside the try, so a failure to build the client
                        // or endpoint reaches the handler as Error instead of escaping on the pool
                        // thread. A new client is made for each call, so calls share no channel
                        // state.
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        mResult = lclsReports.Marginclientdigitallist(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid,
                            tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures,
                                tnIgnoreinstitution, tdVardate, tnSegment);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MarginclientdigitallistCompleted != null))
                            this.MarginclientdigitallistCompleted(this, new MarginclientdigitallistCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }
        #endregion
        #region Margin Client Listing


        /// <summary>
        /// The csv file name is copied into Results[1], so the handler gets back the name it asked
        /// for along with the result.
        /// </summary>
        public void MargincsvexportAsync(clsBLLEngine lbllBLLEngine, ref clsZipFile tcComString, string tcCsvfile, object userState)
        {
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MargincsvexportCompleted != null))
                            this.MargincsvexportCompleted(this, new MargincsvexportCompletedEventArgs(new object[] { mResult, tcCsvfile }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
            else
            {
                // In this branch the client is created on the caller's thread before the
                // background work starts. Unlike the other methods, an exception from creating it
                // is thrown to the caller and does not arrive through the event.
                MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MargincsvexportCompleted != null))
                            this.MargincsvexportCompleted(this, new MargincsvexportCompletedEventArgs(new object[] { mResult, tcCsvfile }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// The two branches take different argument lists. The remote call has no data session id,
        /// while the local business layer takes one by ref.
        /// </summary>
        public void MarginClientListAsync(DateTime tdTodaydate, DateTime tdTranlessdate, int tnAngleNumber,
                string tcClientfilter, string tcClientNameFilter, int tnExcludeeconfirm, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, DateTime tdVardate, int tnSegment, object userState = null)
        {
            if (TwoTier)
            { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            else
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;

                    try
                    {
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote signature has no data session argument, so nothing here
                        // corresponds to dataSessionId in the local branch.
                        mResult = lclsReports.MarginClientList(tdTodaydate, tdTranlessdate, tnAngleNumber,
                                            tcClientfilter, tcClientNameFilter, tnExcludeeconfirm, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }

                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MarginClientListCompleted != null))
                            this.MarginClientListCompleted(this, new MarginClientListCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);

                }).BeginInvoke(null, null);
            }
        }
        #endregion
        #region margin mailing declaration request file


        /// <summary>
        /// Takes no inputs besides userState. The business layer or the service decides what to
        /// return and where it is located.
        /// </summary>
        public void MarginStatusDeclarationDetAsync(object userState = null)
        {
            if (TwoTier)
            { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }

            else
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    string DownLoadLocation = string.Empty;
                    try
                    {
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // out lets the service overwrite the empty starting value. If the call
                        // throws, the variable keeps the empty string it was initialised with.
                        mResult = lclsReports.MarginStatusDeclarationDet(out DownLoadLocation);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MarginStatusDeclarationDetCompleted != null))
                            this.MarginStatusDeclarationDetCompleted(this, new MarginStatusDeclarationDetCompletedEventArgs(new object[] { mResult, DownLoadLocation }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }
        #endregion
    }
}
