/*
 * Gives the finance screens event-based calls, each running one finance query off the calling
 * thread and reporting the outcome back on the UI thread. Each method branches on TwoTier. When it
 * is set, the method calls bllFinanceScreen in this process with CurrentUserObj. Otherwise it gets
 * a new service client from ServiceFactory and calls that client's blocking method of the same or
 * a related name. In both branches the work runs through the delegate's BeginInvoke, and any
 * exception is caught and kept. The result is then posted to Application.Current.Dispatcher, where
 * the matching Completed event is raised with the result array, the error, a cancelled flag of
 * false and the caller's userState.
 */
namespace FenraTo.MainReportProxy
{
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using BLL;
    using Model;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        #region Finance Reports

        /// <summary>
        /// Results holds three entries: the zip result, then the debit colour indicator, then the
        /// credit colour indicator. Handlers read them by index in that order.
        /// </summary>
        public event EventHandler<getSelectionDetailsCompletedEventArgs> getSelectionDetailsCompleted;

        /// <summary>
        /// Loads the finance selection details, together with the two colour indicators, in the
        /// background.
        /// </summary>
        public void getSelectionDetailsAsync(object userState = null)
        {
            // TwoTier is read once, here on the calling thread, before any work starts. A change
            // to the flag after this call returns does not move a request that is already running
            // to the other branch.
            if (TwoTier)
            {
                // The lambda is started through the delegate's BeginInvoke, so this method returns
                // at once and the query runs on a pool thread. Nothing here waits for it, so the
                // Completed event is the only way the outcome reaches the caller.
                new Action(() =>
                {
                    // _Exception stays null on success. A caught exception is stored here and
                    // reaches the handler as the event's Error instead of escaping on the pool
                    // thread.
                    Exception _Exception = null;
                    // mResult is assigned only when the call returns normally, so after a failure
                    // the handler finds null in Results[0].
                    clsZipFile mResult = null;
                    // Both indicators start as empty strings, so the handler always receives two
                    // strings. If the call fails, they stay empty and Error is set.
                    string lcDrColorIndicator = string.Empty;
                    string lcCrColorIndicator = string.Empty;
                    // The try covers only the query. The dispatch below sits outside it, so the
                    // event is raised whether the query succeeded or failed.
                    try
                    {
                        // Locally the indicators come back through ref. The remote proxy below
                        // returns them through out. The array handed to the event puts debit
                        // before credit in both branches.
                        mResult = new bllFinanceScreen(CurrentUserObj).getSelectionDetails(ref lcDrColorIndicator, ref lcCrColorIndicator);
                    }
                    catch (Exception ex)
                    {
                        // Because this catches Exception itself, every failure of the business
                        // layer ends up in the event's Error. The handler still receives all three
                        // result slots.
                        _Exception = ex;
                    }
                    // Completion is posted to the application's dispatcher, so handlers run on the
                    // UI thread and may touch controls. This needs Application.Current to be set.
                    // BeginInvoke only queues the work, so the pool thread does not wait for the
                    // handlers.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The subscriber check runs on the UI thread when the posted work
                        // executes, not when the request started. A handler added in between still
                        // gets the result, and with no subscriber the result is dropped.
                        if ((this.getSelectionDetailsCompleted != null))
                            this.getSelectionDetailsCompleted(this, new getSelectionDetailsCompletedEventArgs(new object[] { mResult, lcDrColorIndicator, lcCrColorIndicator }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }

            else
            {
                // The remote branch has the same locals, catch and dispatch as the local branch.
                // Only the target of the call differs.
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    // These initial values are needed even though the proxy assigns them through
                    // out. The dispatched lambda reads them after a call that may have thrown, and
                    // C# requires them to be definitely assigned there.
                    string lcDrColorIndicator = string.Empty;
                    string lcCrColorIndicator = string.Empty;
                    try
                    {
                        // Each request gets a new client from ServiceFactory rather than using
                        // this instance, so every background call works through its own client.
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // A failure here leaves both indicators empty and mResult null. The
                        // handler still receives all three slots.
                        mResult = lclsReports.getSelectionDetails(out lcDrColorIndicator, out lcCrColorIndicator);
                    }
                    catch (Exception ex)
                    {
                        // Failures from creating the client and from the remote call both land
                        // here, because both statements are inside the try.
                        _Exception = ex;
                    }
                    // As in the local branch, the handler runs on the UI thread. The three-slot
                    // layout is the same, so handlers need not know which branch served them.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The args carry false for cancelled in every case. This proxy has no way
                        // to cancel, so only Error tells failure apart from success.
                        if ((this.getSelectionDetailsCompleted != null))
                            this.getSelectionDetailsCompleted(this, new getSelectionDetailsCompletedEventArgs(new object[] { mResult, lcDrColorIndicator, lcCrColorIndicator }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getSelctDetailsCompletedEventArgs> getSelctDetailsCompleted;

        /// <summary>
        /// OptName is passed unchanged to both the business layer and the service, with no check
        /// for null or empty here.
        /// </summary>
        public void getSelctDetailsAsync(string OptName, object userState = null)
        {
            // The request follows the same two branches as getSelectionDetailsAsync, but only a
            // zip result comes back, so Results has exactly one entry.
            if (TwoTier)
            {
                new Action(() =>
                {
                    // Each branch declares its own _Exception and mResult inside its lambda, so
                    // two overlapping requests never share these slots.
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // OptName is captured by the lambda. Since strings cannot change, the pool
                        // thread reads exactly the value passed in, even if the caller's variable
                        // is later reassigned.
                        mResult = new bllFinanceScreen(CurrentUserObj).getSelctDetails(OptName);
                    }
                    catch (Exception ex)
                    {
                        // A failure leaves mResult null and is reported through Error, so handlers
                        // should check Error before using Results[0].
                        _Exception = ex;
                    }
                    // The dispatcher hands the completion to the UI thread. userState is passed
                    // back unchanged so a handler can tell which request this answer belongs to.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Only handlers subscribed when this posted work runs are called. Each
                        // request raises the event once, from whichever branch served it.
                        if ((this.getSelctDetailsCompleted != null))
                            this.getSelctDetailsCompleted(this, new getSelctDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }

            else
            {
                // The remote branch sends the same single argument to the service method of the
                // same name.
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // A new client is built for this one request, inside the try, so a failure
                        // to build it is reported like any other error.
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote call blocks this pool thread until the service answers or
                        // throws. The UI thread is not held up.
                        mResult = lclsReports.getSelctDetails(OptName);
                    }
                    catch (Exception ex)
                    {
                        // Exceptions from the service call are kept here so the handler sees them
                        // as Error.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Results holds one slot in both branches. Handlers read the zip result at
                        // index zero.
                        if ((this.getSelctDetailsCompleted != null))
                            this.getSelctDetailsCompleted(this, new getSelctDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getSelectionDetailsForPrintCompletedEventArgs> getSelectionDetailsForPrintCompleted;

        /// <summary>
        /// Takes nothing but userState. The print selection is fetched with only CurrentUserObj
        /// locally, or with no arguments remotely, and comes back as the single zip result.
        /// </summary>
        public void getSelectionDetailsForPrintAsync(object userState = null)
        {
            // The flag choice and the two branches match the other methods in this region, so
            // changes to the dispatch pattern need to be made in both branches.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // CurrentUserObj is read on the pool thread when the lambda runs, not when
                        // this method was called. A new bllFinanceScreen is built for each
                        // request.
                        mResult = new bllFinanceScreen(CurrentUserObj).getSelectionDetailsForPrint();
                    }
                    catch (Exception ex)
                    {
                        // The caught exception goes to the handler instead of being thrown, so a
                        // print request that fails still ends in a Completed event.
                        _Exception = ex;
                    }
                    // Posting to the dispatcher keeps every handler call on the UI thread,
                    // whichever thread finished the query.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getSelectionDetailsForPrintCompleted != null))
                            this.getSelectionDetailsForPrintCompleted(this, new getSelectionDetailsForPrintCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote method takes no arguments, so nothing from the caller reaches
                        // the service except through the client that ServiceFactory sets up.
                        mResult = lclsReports.getSelectionDetailsForPrint();
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // With no subscriber at dispatch time, the print result is discarded
                        // without any error.
                        if ((this.getSelectionDetailsForPrintCompleted != null))
                            this.getSelectionDetailsForPrintCompleted(this, new getSelectionDetailsForPrintCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getAccountsCompletedEventArgs> getAccountsCompleted;

        /// <summary>
        /// Loads the account list with no filter arguments. Only userState travels from the caller
        /// to the handler.
        /// </summary>
        public void getAccountsAsync(object userState = null)
        {
            // TwoTier selects in-process or service access. Both branches return the same zip
            // result shape, so handlers are written once for both.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The account list depends only on CurrentUserObj here, so two calls made
                        // for different users need that property changed between them.
                        mResult = new bllFinanceScreen(CurrentUserObj).getAccounts();
                    }
                    catch (Exception ex)
                    {
                        // Any failure in loading accounts ends up here and is later raised as
                        // Error, with mResult left null.
                        _Exception = ex;
                    }
                    // The dispatch comes after the catch, so it runs on success and failure alike.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getAccountsCompleted != null))
                            this.getAccountsCompleted(this, new getAccountsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote service receives no filter either. The account list is
                        // decided entirely on the service side.
                        mResult = lclsReports.getAccounts();
                    }
                    catch (Exception ex)
                    {
                        // Remote faults are stored exactly like local ones, so handlers cannot
                        // tell the branches apart by how an error looks.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The result array is built fresh for each request, so handlers may keep
                        // it without it being overwritten by a later call.
                        if ((this.getAccountsCompleted != null))
                            this.getAccountsCompleted(this, new getAccountsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);


                }).BeginInvoke(null, null);

            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getAccountsAccCriteriaCompletedEventArgs> getAccountsAccCriteriaCompleted;

        /// <summary>
        /// strQuery is passed unchanged to the business layer or the service. This proxy does not
        /// check or alter it.
        /// </summary>
        public void getAccountsAccCriteriaAsync(string strQuery, object userState = null)
        {
            // strQuery goes as given to whichever branch is chosen. Its content is entirely the
            // caller's responsibility.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The local business object receives the criteria string straight from the
                        // caller, with nothing added or trimmed here.
                        mResult = new bllFinanceScreen(CurrentUserObj).getAccountsAccCriteria(strQuery);
                    }
                    catch (Exception ex)
                    {
                        // A query the business layer rejects comes back as Error, not as an empty
                        // result.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getAccountsAccCriteriaCompleted != null))
                            this.getAccountsAccCriteriaCompleted(this, new getAccountsAccCriteriaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The service gets the same criteria string under the same method name, so
                        // both branches run the same query text.
                        mResult = lclsReports.getAccountsAccCriteria(strQuery);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Handlers get one slot, the zip result or null when Error is set.
                        if ((this.getAccountsAccCriteriaCompleted != null))
                            this.getAccountsAccCriteriaCompleted(this, new getAccountsAccCriteriaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getFinanceGridCompletedEventArgs> getFinanceGridCompleted;

        /// <summary>
        /// The filter objects are captured by reference into the background lambda. Changing them
        /// after this call returns can change what the local branch reads while it is running.
        /// </summary>
        public void getFinanceGridAsync(FinanceFilterCriteria objFinanceFilterCriteria, FinancialGridFilter objFinancialGridFilter, bool IsLedgerTableUsed, object userState = null)
        {
            // The two filter objects are used only inside the lambdas. Nothing here reads or
            // checks them before the work starts.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // In the local branch the filter objects go to the getFinancialstatement
                        // overload that takes them directly. The remote branch calls
                        // getFinanceGrid with the same three arguments.
                        mResult = new bllFinanceScreen(CurrentUserObj).getFinancialstatement(objFinanceFilterCriteria, objFinancialGridFilter,IsLedgerTableUsed);
                    }
                    catch (Exception ex)
                    {
                        // A failure while building the grid leaves mResult null and is passed to
                        // the handler as Error.
                        _Exception = ex;
                    }
                    // The grid result is handed to the UI thread, where the handler can bind it
                    // directly.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getFinanceGridCompleted != null))
                            this.getFinanceGridCompleted(this, new getFinanceGridCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
            else
            {
                // The remote branch calls getFinanceGrid with the same three arguments as the
                // local branch.
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The filter objects go to the service proxy as they stand when this line
                        // runs on the pool thread, not as they stood when the caller made the
                        // request.
                        mResult = lclsReports.getFinanceGrid(objFinanceFilterCriteria, objFinancialGridFilter, IsLedgerTableUsed);
                    }
                    catch (Exception ex)
                    {
                        // Service faults for the grid are reported the same way as local ones.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getFinanceGridCompleted != null))
                            this.getFinanceGridCompleted(this, new getFinanceGridCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getFinancialStatementGridCompletedEventArgs> getFinancialStatementGridCompleted;

        /// <summary>
        /// Every argument is passed in the same order to the business layer and to the service. The
        /// two argument lists must be kept in step when either signature changes.
        /// </summary>
        public void getFinancialStatementGridAsync(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection,
            int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange,
            int tnParticularexchange, string tcExchangecode, int tnParticularbranch, string tcBranchcode, string tcFirmFilter, int tnEconfirmFlag, int tnPrintacctwithouttran, object userState = null)
        {
            // Every value is copied or captured before the fork, and all eighteen are used
            // unchanged by both branches.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The local branch reaches a getFinancialstatement overload that takes
                        // eighteen separate values, not the filter-object overload used by
                        // getFinanceGridAsync. Many neighbouring arguments share a type, int flags
                        // and string codes, so a swap still compiles.
                        mResult = new bllFinanceScreen(CurrentUserObj).getFinancialstatement(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection,
                                  tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange,
                                  tnParticularexchange, tcExchangecode, tnParticularbranch, tcBranchcode, tcFirmFilter, tnEconfirmFlag, tnPrintacctwithouttran);
                    }
                    catch (Exception ex)
                    {
                        // An error from this long call is reported as Error, and the handler gets
                        // null in Results[0].
                        _Exception = ex;
                    }
                    // Posting to the dispatcher makes the statement grid safe to hand to UI
                    // controls from the handler.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getFinancialStatementGridCompleted != null))
                            this.getFinancialStatementGridCompleted(this, new getFinancialStatementGridCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // Remotely the method is named getFinancialStatementGrid, after this
                        // method, not getFinancialstatement. The eighteen arguments follow the
                        // same order as the local call.
                        mResult = lclsReports.getFinancialStatementGrid(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection,
                                  tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange,
                                  tnParticularexchange, tcExchangecode, tnParticularbranch, tcBranchcode, tcFirmFilter, tnEconfirmFlag, tnPrintacctwithouttran);
                    }
                    catch (Exception ex)
                    {
                        // A service fault here is stored and sent to the handler. It is not thrown
                        // on the pool thread.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The event gets the same one-slot result shape as the local branch.
                        if ((this.getFinancialStatementGridCompleted != null))
                            this.getFinancialStatementGridCompleted(this, new getFinancialStatementGridCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }
        
        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getClientSubInfoCompletedEventArgs> getClientSubInfoCompleted;

        /// <summary>
        /// The local and remote calls take the arguments in this method's own order, with tcBackend
        /// last.
        /// </summary>
        public void getClientSubInfoAsync(int tnAngleselection,
                    int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcBackend, object userState = null)
        {
            // The six query values are passed in this method's own order to whichever branch runs,
            // with nothing computed here.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The int and string arguments are captured as passed. Strings cannot
                        // change, so the pool thread sees the caller's values even if it starts
                        // late.
                        mResult = new bllFinanceScreen(CurrentUserObj).getClientSubInfo(tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcBackend);
                    }
                    catch (Exception ex)
                    {
                        // Errors from the client sub-info query are kept for the handler, and
                        // mResult stays null.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getClientSubInfoCompleted != null))
                            this.getClientSubInfoCompleted(this, new getClientSubInfoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote method has the same name and argument order as the local one,
                        // so the two calls can be compared line for line.
                        mResult = lclsReports.getClientSubInfo(tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcBackend);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The client sub-info result arrives on the UI thread together with the
                        // caller's userState.
                        if ((this.getClientSubInfoCompleted != null))
                            this.getClientSubInfoCompleted(this, new getClientSubInfoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

     
        /// <summary>
        /// The event name differs from the local method it calls. The local branch calls
        /// getFirmNumbers, and the remote branch calls getFirmNumbersAccCode.
        /// </summary>
        public event EventHandler<getFirmNumbersAccCodeCompletedEventArgs> getFirmNumbersAccCodeCompleted;

        /// <summary>
        /// ClientCode is passed through unchanged, with no check here for null or empty.
        /// </summary>
        public void getFirmNumbersAccCodeAsync(string ClientCode, object userState = null)
        {
            // ClientCode is the only query input. It reaches getFirmNumbers locally and
            // getFirmNumbersAccCode remotely.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // A new business object is built per request, so no firm list is cached
                        // between calls in this proxy.
                        mResult = new bllFinanceScreen(CurrentUserObj).getFirmNumbers(ClientCode);
                    }
                    catch (Exception ex)
                    {
                        // Failures looking up firms are reported through Error, and Results[0]
                        // stays null.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getFirmNumbersAccCodeCompleted != null))
                            this.getFirmNumbersAccCodeCompleted(this, new getFirmNumbersAccCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote lookup is named after this method, unlike the local
                        // getFirmNumbers, but takes the same single argument.
                        mResult = lclsReports.getFirmNumbersAccCode(ClientCode);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Both branches raise getFirmNumbersAccCodeCompleted, whichever method
                        // actually did the lookup.
                        if ((this.getFirmNumbersAccCodeCompleted != null))
                            this.getFirmNumbersAccCodeCompleted(this, new getFirmNumbersAccCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getFinalSumAccCriteriaCompletedEventArgs> getFinalSumAccCriteriaCompleted;

        /// <summary>
        /// strQuery is passed unchanged to either branch. This proxy does not check or alter it.
        /// </summary>
        public void getFinalSumAccCriteriaAsync(string strQuery, object userState = null)
        {
            // The final-sum query follows the same pass-through rule as
            // getAccountsAccCriteriaAsync, with its own method names on both sides.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The query string goes to getFinalSumAccCriteria, not to the
                        // accounts-criteria method, even though both take one string.
                        mResult = new bllFinanceScreen(CurrentUserObj).getFinalSumAccCriteria(strQuery);
                    }
                    catch (Exception ex)
                    {
                        // A failed sum query is reported through Error rather than through an
                        // empty result.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getFinalSumAccCriteriaCompleted != null))
                            this.getFinalSumAccCriteriaCompleted(this, new getFinalSumAccCriteriaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The service-side method of the same name gets the same string, so both
                        // branches sum with the same criteria.
                        mResult = lclsReports.getFinalSumAccCriteria(strQuery);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // One slot is delivered: the zip result, or null when Error is set.
                        if ((this.getFinalSumAccCriteriaCompleted != null))
                            this.getFinalSumAccCriteriaCompleted(this, new getFinalSumAccCriteriaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getFirmWithoutCurrentCompletedEventArgs> getFirmWithoutCurrentCompleted;

        /// <summary>
        /// Takes only userState. The firm list is chosen from CurrentUserObj locally, or by the
        /// service remotely, and comes back as the single zip result.
        /// </summary>
        public void getFirmWithoutCurrentAsync(object userState = null)
        {
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The local call depends only on CurrentUserObj, read when the lambda runs
                        // on the pool thread.
                        mResult = new bllFinanceScreen(CurrentUserObj).getFirmWithoutCurrent();
                    }
                    catch (Exception ex)
                    {
                        // Any failure is stored for the handler. The dispatch below still runs.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getFirmWithoutCurrentCompleted != null))
                            this.getFirmWithoutCurrentCompleted(this, new getFirmWithoutCurrentCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote call has no arguments, so the service alone decides which
                        // firms to leave out.
                        mResult = lclsReports.getFirmWithoutCurrent();
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The firm list is delivered on the UI thread. With no subscriber it is
                        // dropped.
                        if ((this.getFirmWithoutCurrentCompleted != null))
                            this.getFirmWithoutCurrentCompleted(this, new getFirmWithoutCurrentCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);

                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;

        /// <summary>
        /// OrderCriteria sits between tcDbfalias and tcMainstring in both calls. Because all of
        /// these are strings, swapping them would still compile, so their order needs care when
        /// editing.
        /// </summary>
        public void getClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null)
        {
            // All seven query values go through in this method's own order to both branches. Five
            // of them are strings, so their positions need care.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The local business layer gets OrderCriteria fourth, after tcDbfalias,
                        // matching the parameter list above.
                        mResult = new bllFinanceScreen(CurrentUserObj).getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend);
                    }
                    catch (Exception ex)
                    {
                        // Errors building the client list reach the handler as Error, with a null
                        // result.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getClientlisttableCompleted != null))
                            this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote call repeats the local argument order exactly. Any change to
                        // one list has to be made in the other.
                        mResult = lclsReports.getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The client list table arrives on the UI thread as Results[0].
                        if ((this.getClientlisttableCompleted != null))
                            this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);

                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getClientListDOSCompletedEventArgs> getClientListDOSCompleted;

        /// <summary>
        /// The file details and filter objects are shared with the background thread by reference,
        /// not copied here.
        /// </summary>
        public void getClientListDOSAsync(int tnAngleselection, string tcMainstring, FileDetailsFinStatement objFileDetailsFinStatement, FinancialGridFilter objFinancialGridFilter, FinanceFilterCriteria objFinanceFilterCriteria, object userState = null)
        {
            // tnAngleselection comes first in this method's call. That extra int is what separates
            // it from the getClientListDOS overload that getDOSFinConfirmAsync uses.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The three model objects go to the business layer as references, so it
                        // reads their state as it is when this pool thread runs.
                        mResult = new bllFinanceScreen(CurrentUserObj).getClientListDOS(tnAngleselection, tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
                    }
                    catch (Exception ex)
                    {
                        // A failed DOS client list is reported through Error, and Results[0] stays
                        // null.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getClientListDOSCompleted != null))
                            this.getClientListDOSCompleted(this, new getClientListDOSCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote proxy receives the same five arguments in the same order as
                        // the local call.
                        mResult = lclsReports.getClientListDOS(tnAngleselection, tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Handlers get the result on the UI thread along with the caller's
                        // userState.
                        if ((this.getClientListDOSCompleted != null))
                            this.getClientListDOSCompleted(this, new getClientListDOSCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getDOSFinConfirmCompletedEventArgs> getDOSFinConfirmCompleted;

        /// <summary>
        /// Takes the main string and the three model objects but no angle selection. The result
        /// comes back through getDOSFinConfirmCompleted as a single zip result.
        /// </summary>
        public void getDOSFinConfirmAsync(string tcMainstring, FileDetailsFinStatement objFileDetailsFinStatement, FinancialGridFilter objFinancialGridFilter, FinanceFilterCriteria objFinanceFilterCriteria, object userState = null)
        {
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // Locally this uses the four-argument getClientListDOS overload, which
                        // takes no angle selection. Remotely it calls getDOSFinConfirm.
                        mResult = new bllFinanceScreen(CurrentUserObj).getClientListDOS(tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
                    }
                    catch (Exception ex)
                    {
                        // Errors from the local DOS list call are stored and raised through
                        // getDOSFinConfirmCompleted, not through getClientListDOSCompleted.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getDOSFinConfirmCompleted != null))
                            this.getDOSFinConfirmCompleted(this, new getDOSFinConfirmCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        // The remote branch calls getDOSFinConfirm with the same four arguments,
                        // in the same order, as the local overload.
                        mResult = lclsReports.getDOSFinConfirm(tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Only getDOSFinConfirmCompleted is raised here, so handlers of
                        // getClientListDOSCompleted do not see this result.
                        if ((this.getDOSFinConfirmCompleted != null))
                            this.getDOSFinConfirmCompleted(this, new getDOSFinConfirmCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                }).BeginInvoke(null, null);
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<getOpeningBalanceCompletedEventArgs> getOpeningBalanceCompleted;

        /// <summary>
        /// listFirmsWithoutCurrent is captured by reference. Changing the list while the local call
        /// is running can change what the business layer reads.
        /// </summary>
        public void getOpeningBalanceAsync(int tnAngleselection,
                            FinanceFilterCriteria objFinanceFilterCriteria, string _ClientCode, List<AllCompanies> listFirmsWithoutCurrent, DateTime _StartDate, object userState = null)
        {
            // The int and DateTime arguments are values, so later changes by the caller cannot
            // reach them. Only the filter object and the list are shared.
            if (TwoTier)
            {
                new Action(() =>
                {
                    Exception _Exception = null;
                    clsZipFile mResult = null;
                    try
                    {
                        // The business layer gets the angle selection, the filter, the client
                        // code, the firm list and the start date, in that order.
                        mResult = new bllFinanceScreen(CurrentUserObj).getOpeningBalance(
                          tnAngleselection,
                          objFinanceFilterCriteria,
                          _ClientCode, listFirmsWithoutCurrent,
                          _StartDate
                            );
                    }
                    catch (Exception ex)
                    {
                        // A failed opening-balance query is reported through Error, with mResult
                        // left null.
                        _Exception = ex;
                    }
                    // The opening balance is delivered on the UI thread, together with the
                    // caller's userState so the handler can match it to its request.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if ((this.getOpeningBalanceCompleted != null))
                            this.getOpeningBalanceCompleted(this, new getOpeningBalanceCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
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
                        // The remote proxy receives the same five arguments in the same order as
                        // the local business layer.
                        MainReportsServiceClient lclsReports = ServiceFactory.CreateMainReportsClient();
                        mResult = lclsReports.getOpeningBalance(
                          tnAngleselection,
                        objFinanceFilterCriteria,
                        _ClientCode, listFirmsWithoutCurrent,
                        _StartDate
                            );
                    }
                    catch (Exception ex)
                    {
                        // Remote faults are kept exactly like local ones, so the handler's error
                        // path is the same for both branches.
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // This is the last event in the region. Like the others, it gets a
                        // one-slot result array and a cancelled flag of false.
                        if ((this.getOpeningBalanceCompleted != null))
                            this.getOpeningBalanceCompleted(this, new getOpeningBalanceCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);

                }).BeginInvoke(null, null);
            }
        }
        #endregion
    }
}
