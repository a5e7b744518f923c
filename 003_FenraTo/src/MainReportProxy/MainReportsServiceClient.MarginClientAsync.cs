/*
 * Gives the report client event-based asynchronous versions of the margin report calls. Each
 * method starts its work on a background delegate and returns at once, then posts a Completed
 * event back to the WPF dispatcher. The TwoTier flag picks the path: either bllMarginStatus is
 * built in process with CurrentUserObj, or the same operation is called synchronously on a fresh
 * client from ServiceFactory.CreateMainReportsClient. Results reach the handler as an object array
 * inside the event args, together with any caught exception and the caller's userState, and the
 * cancelled flag passed is always false.
 */
namespace FenraTo.MainReportProxy
{
    using System;
    using System.Windows;
    using Model;
    using BLL;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        #region Margin Account Status


        /// <summary>
        /// Builds a zip of digital margin client documents in the background. Every filter argument
        /// is forwarded unchanged and in the same order to whichever path TwoTier selects. The
        /// handler gets the clsZipFile as its only result, or null with the exception set when the
        /// call failed.
        /// </summary>
        public void MarginclientdigitallistAsync(DateTime tdTransactiondate, DateTime tdTranlessdate,
            int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm,
            string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced,
            int tnPrintonlyFailures, int tnIgnoreinstitution, DateTime tdVardate, int tnSegment, object userState = null)
        {
            // TwoTier decides where the report runs. Both branches capture the same arguments and
            // raise the same event, so callers need not know which path was taken.
            if (TwoTier)
            {
                // Runs the work through the delegate's BeginInvoke so the calling thread is not
                // blocked. Nothing calls EndInvoke, so failures are caught inside and handed on
                // rather than left to propagate.
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        mResult = new bllMarginStatus(CurrentUserObj).Marginclientdigitallist(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid,
                            tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures,
                              tnIgnoreinstitution, tdVardate, tnSegment);
                    }
                    catch (Exception ex)
                    {
                        // Keeps the failure instead of rethrowing, so the completion event still
                        // fires and the handler learns of the error through the event args.
                        _Exception = ex;
                    }
                    // Marshals completion back to the application's dispatcher thread so handlers
                    // can update WPF controls. The event is checked for subscribers only at this
                    // point, so a handler attached after the call started still receives it, and
                    // with no handler the result is dropped.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MarginclientdigitallistCompleted != null))
                            this.MarginclientdigitallistCompleted(this, new MarginclientdigitallistCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
            else
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // A new client is created inside each background call, so concurrent
                        // requests do not share one client instance.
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
        /// Follows the same background-then-dispatcher pattern as the other methods. The completion
        /// event carries mResult and the tcCsvfile name passed in, in that order, so the handler
        /// can pair the result with the requested file.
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
                    // userState is passed through untouched so a caller issuing several exports
                    // can tell which request a completion belongs to.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.MargincsvexportCompleted != null))
                            this.MargincsvexportCompleted(this, new MargincsvexportCompletedEventArgs(new object[] { mResult, tcCsvfile }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
            else
            {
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
        /// Lists margin clients for the given dates and filters. Unlike the digital list, it takes
        /// no data session id or output path, and the handler receives the clsZipFile as its only
        /// result.
        /// </summary>
        public void MarginClientListAsync(DateTime tdTodaydate, DateTime tdTranlessdate, int tnAngleNumber,
                string tcClientfilter, string tcClientNameFilter, int tnExcludeeconfirm, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, DateTime tdVardate, int tnSegment, object userState = null)
        {
            if (TwoTier)
            {

                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;

                    try
                    {
                        // The business method needs a session id by reference. It starts at 0
                        // here, and whatever it writes back stays local, since only the zip
                        // reaches the handler.
                        int dataSessionId = 0;
                        mResult = new bllMarginStatus(CurrentUserObj).MarginClientList(tdTodaydate, tdTranlessdate, tnAngleNumber,
                        tcClientfilter, tcClientNameFilter, tnExcludeeconfirm, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment, ref dataSessionId);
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
            else
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;

                    try
                    {
                        // The service path takes no session id argument, so the two branches call
                        // MarginClientList with different signatures.
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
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
        /// Fetches the declaration request document together with the path it should be downloaded
        /// from. The handler gets the zip first and the location second in the result array.
        /// </summary>
        public void MarginStatusDeclarationDetAsync(object userState = null)
        {
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    // Starts empty so the event still has a string to report when the call throws
                    // before setting it.
                    string DownLoadLocation = string.Empty;
                    try
                    {
                        // The business layer fills DownLoadLocation by reference, which requires
                        // the variable to be initialised before the call.
                        mResult = new bllMarginStatus(CurrentUserObj).MarginStatusDeclarationDet(ref DownLoadLocation); //document to be downloaded filepath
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
                        // The service proxy returns the location through out, while the business
                        // layer uses ref. The shared initialisation to string.Empty keeps both
                        // branches reporting the same default.
                        mResult = lclsReports.MarginStatusDeclarationDet(out DownLoadLocation);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    // Both values are read only after the background call has finished, so the
                    // handler sees the final zip and location together.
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
