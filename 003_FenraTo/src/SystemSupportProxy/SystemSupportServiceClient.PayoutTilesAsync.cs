/*
 * Each public method starts a long-running operation without blocking the caller and reports back
 * through a matching Completed event. The work runs on a thread-pool thread. When TwoTier is true,
 * the matching business-layer class is built with CurrentUserObj and called in-process; otherwise
 * a fresh client from ServiceFactory makes the synchronous remote call. Any exception is caught
 * and kept rather than thrown. The result, the exception and the caller's userState are then
 * queued to the WPF application dispatcher, where the event is raised only if a handler is
 * attached. No method here depends on another having run first, and nothing in this code orders
 * their completions.
 */
namespace FenraTo.SystemSupportProxy {

    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        
        /// <summary>
        /// Imports pool transactions for tdTransDate and lstExch and returns at once; the
        /// clsZipFile result arrives later in ImportPoolTransctionCompletedEventArgs. userState is
        /// never inspected here, only handed back in the event args, so a caller running several
        /// imports at once can tell which completion is which.
        /// </summary>
        public void ImportPoolTransctionAsync(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState = null) {
            // The lambda's state parameter is unused; the values it needs are captured from the
            // method's parameters, so lstExch is read by reference on the pool thread and changing
            // that list before the Completed event fires changes what gets imported.
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                // Stays null on success; a non-null value is how the handler learns the call
                // failed, because nothing is rethrown to the caller.
                System.Exception _Exception = null;
                // Stays null if the call throws, so on failure the event still fires, with a null
                // result next to the exception.
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier is read on the pool thread when the work actually starts, not when
                    // this method was called, and picks in-process execution over the remote
                    // service.
                    if (this.TwoTier == true) {
                        // A new business object is created for every call with the current user
                        // object, so concurrent requests never share a business-layer instance.
                        mResult = new BLL.bllImportExchange(this.CurrentUserObj).ImportPoolTransction(tdTransDate, lstExch);
                    }
                    else {
                        // A separate client is created for this one call rather than reusing this
                        // instance, so the remote call does not go through the client object that
                        // raises the event.
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.ImportPoolTransction(tdTransDate, lstExch);
                    }
                }
                catch (System.Exception ex) 
                {
                    // Every exception type lands here, including a failure to create the client,
                    // so the worker thread never ends on an unhandled exception from this call.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback on the UI dispatcher and returns without
                // waiting. Handlers therefore run on the UI thread and may touch controls, while
                // the pool thread finishes right after queueing.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        // The event field is read on the UI thread; if no handler is attached by
                        // then, the result and any exception are dropped with no other signal.
                        if ((this.ImportPoolTransctionCompleted != null))
                        {
                            // The result is wrapped in a one-element object array, and the
                            // exception fills the error slot. The cancelled flag is always false
                            // because there is no cancel path, and userState comes back unchanged.
                            this.ImportPoolTransctionCompleted(this, new ImportPoolTransctionCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Calls GetSebiMtfdata with an exchange, a file name and an operation, and reports a
        /// clsZipFile through GetSebiMtfdataCompleted.
        /// </summary>
        public void GetSebiMtfdataAsync(string tcExchange, string tcfilename, string tcOperation, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // The business method also returns a message through this out variable,
                        // but the variable is local. Neither the event args nor the remote path
                        // carry it, so handlers see only the zip result or the exception.
                        string cMessage = string.Empty;
                        mResult = new BLL.bllDelSebiPayout(this.CurrentUserObj).GetSebiMtfdata(tcExchange, tcfilename, tcOperation, out cMessage);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        // The remote call takes just the three strings, with no message output,
                        // which is why both paths end in the same single-value event args.
                        mResult = clientService.GetSebiMtfdata(tcExchange, tcfilename, tcOperation);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.GetSebiMtfdataCompleted != null))
                        {
                            this.GetSebiMtfdataCompleted(this, new GetSebiMtfdataCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// All thirty-four inputs are forwarded unchanged and in the same order to both paths. A
        /// new parameter must go into the same position in this signature, the business call and
        /// the remote call. Many neighbouring parameters share the type string, int or DateTime, so
        /// a misplaced argument would still compile and silently pass the wrong value.
        /// </summary>
        public void PayoutuploadAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcSource, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, System.DateTime tdTransactiondate, System.DateTime tdTransactionplus2date, System.DateTime tdBuyindate, string tcPayoutallocation, string tcNodeliverysettlementfilter, int tnNextsalesdeliveryfirst, int tnTilldateholding, System.DateTime tdHoldingupto, int tnGrossPayin, bool DeleteDP89, int tnSettlementtype, string tcIgnorePayinpayoutsettlementfilter, int tnDp57enabled, int tnMultidp, string tcOddlotBooktypecode, int tnOddlotSettlement, int tnAdjustPledgeqty, System.DateTime tdPledgedate, string tcMainFilename, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllDematDetails(this.CurrentUserObj).Payoutupload(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcPayinpayoutsettlementfilter, tcExCashsettlementfilter, tcSource, tcDematdetails, tcFilename, tcFileDirectory, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdLedgerupto, tdTransactiondate, tdTransactionplus2date, tdBuyindate, tcPayoutallocation, tcNodeliverysettlementfilter, tnNextsalesdeliveryfirst, tnTilldateholding, tdHoldingupto, tnGrossPayin, DeleteDP89, tnSettlementtype, tcIgnorePayinpayoutsettlementfilter, tnDp57enabled, tnMultidp, tcOddlotBooktypecode, tnOddlotSettlement, tnAdjustPledgeqty, tdPledgedate, tcMainFilename);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.Payoutupload(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcPayinpayoutsettlementfilter, tcExCashsettlementfilter, tcSource, tcDematdetails, tcFilename, tcFileDirectory, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdLedgerupto, tdTransactiondate, tdTransactionplus2date, tdBuyindate, tcPayoutallocation, tcNodeliverysettlementfilter, tnNextsalesdeliveryfirst, tnTilldateholding, tdHoldingupto, tnGrossPayin, DeleteDP89, tnSettlementtype, tcIgnorePayinpayoutsettlementfilter, tnDp57enabled, tnMultidp, tcOddlotBooktypecode, tnOddlotSettlement, tnAdjustPledgeqty, tdPledgedate, tcMainFilename);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.PayoutuploadCompleted != null))
                        {
                            // Only the zip result is returned; none of the many inputs are echoed
                            // back, so a handler that needs them has to receive them through
                            // userState.
                            this.PayoutuploadCompleted(this, new PayoutuploadCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Looks up master details for one client code, product code, depository and ledger date.
        /// Unlike most methods here, the value placed in the event args array is a ModDematDetails
        /// rather than a clsZipFile.
        /// </summary>
        public void getClientmasterdetailsAsync(string tcExchangecode, string tcClientcode, int tnProductcode, string tcDepository, System.DateTime tdLedgerupto, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.ModDematDetails mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // Same business class as the payout methods, but this call returns the
                        // single client's details instead of a zip.
                        mResult = new BLL.bllDematDetails(this.CurrentUserObj).getClientmasterdetails(tcExchangecode, tcClientcode, tnProductcode, tcDepository, tdLedgerupto);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.getClientmasterdetails(tcExchangecode, tcClientcode, tnProductcode, tcDepository, tdLedgerupto);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.getClientmasterdetailsCompleted != null))
                        {
                            this.getClientmasterdetailsCompleted(this, new getClientmasterdetailsCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// tcMainfilter is passed through untouched to both paths; no filtering or validation
        /// happens in this method.
        /// </summary>
        public void getClientlisttableAsync(string tcMainfilter, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllDematDetails(this.CurrentUserObj).getClientlisttable(tcMainfilter);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.getClientlisttable(tcMainfilter);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.getClientlisttableCompleted != null))
                        {
                            this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Nothing here links this method to PayoutuploadAsync; each starts its own pool work item,
        /// and two items can finish in either order. If the save must follow the upload, it has to
        /// be started from the PayoutuploadCompleted handler.
        /// </summary>
        public void SavePayoutuploadAsync(string tcSource, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdTransactiondate, string tcPayoutxmlfile, int tnHoldalwaysclear, System.DateTime tdPayoutdate, string tcDematdetails, System.DateTime tdDeliveryoutdate, bool tlDirectupload, int tnBlockrecord, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // The bool tlDirectupload and the int flags tnHoldalwaysclear and
                        // tnBlockrecord are forwarded as given, with no range check here.
                        mResult = new BLL.bllDematDetails(this.CurrentUserObj).SavePayoutupload(tcSource, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdTransactiondate, tcPayoutxmlfile, tnHoldalwaysclear, tdPayoutdate, tcDematdetails, tdDeliveryoutdate, tlDirectupload, tnBlockrecord);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.SavePayoutupload(tcSource, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdTransactiondate, tcPayoutxmlfile, tnHoldalwaysclear, tdPayoutdate, tcDematdetails, tdDeliveryoutdate, tlDirectupload, tnBlockrecord);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.SavePayoutuploadCompleted != null))
                        {
                            this.SavePayoutuploadCompleted(this, new SavePayoutuploadCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// A shorter relative of PayoutuploadAsync that calls DirectPayoutupload on the same
        /// business class and adds tcExchangeOperation and tdNextSettleDate. Here tdTransactiondate
        /// is the last value, not an early one as in PayoutuploadAsync, and both paths receive it
        /// last.
        /// </summary>
        public void DirectPayoutuploadAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, string tcNodeliverysettlementfilter, string tcExchangeOperation, System.DateTime tdNextSettleDate, int tnSettlementtype, string tcMainFilename, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllDematDetails(this.CurrentUserObj).DirectPayoutupload(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcPayinpayoutsettlementfilter, tcExCashsettlementfilter, tcDematdetails, tcFilename, tcFileDirectory, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdLedgerupto, tcNodeliverysettlementfilter, tcExchangeOperation, tdNextSettleDate, tnSettlementtype, tcMainFilename, tdTransactiondate);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.DirectPayoutupload(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcPayinpayoutsettlementfilter, tcExCashsettlementfilter, tcDematdetails, tcFilename, tcFileDirectory, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdLedgerupto, tcNodeliverysettlementfilter, tcExchangeOperation, tdNextSettleDate, tnSettlementtype, tcMainFilename, tdTransactiondate);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.DirectPayoutuploadCompleted != null))
                        {
                            this.DirectPayoutuploadCompleted(this, new DirectPayoutuploadCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Sends a string-keyed dictionary of byte arrays to UpdateTilesThm. The dictionary and its
        /// arrays are captured by reference and read on the worker thread, so changing them before
        /// UpdateTilesThmCompleted fires changes what is sent.
        /// </summary>
        public void UpdateTilesThmAsync(System.Collections.Generic.Dictionary<string, byte[]> _Param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // Returns a string rather than a zip, and the string is delivered as the
                        // single array element like the other results.
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).UpdateTilesThm(_Param);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.UpdateTilesThm(_Param);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.UpdateTilesThmCompleted != null))
                        {
                            this.UpdateTilesThmCompleted(this, new UpdateTilesThmCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// The only method here with several outputs. Besides its string result, the call fills
        /// four out values, and all five go into the event args array in the order result,
        /// background, foreground, wallpaper, logo; handlers depend on that order when reading them
        /// back.
        /// </summary>
        public void getBackImgColrAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                string mResult = null;
                // These starting values are what handlers receive for any output the call never
                // assigned, for example when it throws before setting them: empty strings for the
                // colours and null for the two byte arrays.
                string mBackground = string.Empty;
                string mForeground = string.Empty;
                byte[] vWallpaper = null;
                byte[] MyLogo = null;
                try {
                    if (this.TwoTier == true) {
                        // The out arguments bind directly to the locals above, so whatever this
                        // call assigns before returning or throwing is what the dispatcher
                        // callback later packs into the event args.
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).getBackImgColr(out mBackground, out mForeground, out vWallpaper, out MyLogo);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.getBackImgColr(out mBackground, out mForeground, out vWallpaper, out MyLogo);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.getBackImgColrCompleted != null))
                        {
                            // The array is built on the UI thread from the captured locals, after
                            // the pool work has finished writing them.
                            this.getBackImgColrCompleted(this, new getBackImgColrCompletedEventArgs(new object[] {
                                            mResult,
                                            mBackground,
                                            mForeground,
                                            vWallpaper,
                                            MyLogo}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Passes tdIlliquiddate and the two file names to FrrNowVarmargin on the span-margin
        /// business class and delivers a clsZipFile.
        /// </summary>
        public void FrrNowVarmarginAsync(System.DateTime tdIlliquiddate, string tcScripmasterfile, string tcBsebhavcopycsvfile, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllExchangeSpanMargin(this.CurrentUserObj).FrrNowVarmargin(tdIlliquiddate, tcScripmasterfile, tcBsebhavcopycsvfile);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.FrrNowVarmargin(tdIlliquiddate, tcScripmasterfile, tcBsebhavcopycsvfile);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.FrrNowVarmarginCompleted != null))
                        {
                            this.FrrNowVarmarginCompleted(this, new FrrNowVarmarginCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Hands the transaction date and tcSaveFile to SaveFrrNowVarmargin on the same business
        /// class as FrrNowVarmarginAsync. It returns a string and starts independently of that
        /// method's completion.
        /// </summary>
        public void SaveFrrNowVarmarginAsync(System.DateTime tdTransct, string tcSaveFile, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllExchangeSpanMargin(this.CurrentUserObj).SaveFrrNowVarmargin(tdTransct, tcSaveFile);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.SaveFrrNowVarmargin(tdTransct, tcSaveFile);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.SaveFrrNowVarmarginCompleted != null))
                        {
                            this.SaveFrrNowVarmarginCompleted(this, new SaveFrrNowVarmarginCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// tilemasterForm is the only input and is forwarded unchanged to getMenuDetaila, which
        /// returns a clsZipFile.
        /// </summary>
        public void getMenuDetailaAsync(bool tilemasterForm, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).getMenuDetaila(tilemasterForm);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.getMenuDetaila(tilemasterForm);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.getMenuDetailaCompleted != null))
                        {
                            this.getMenuDetailaCompleted(this, new getMenuDetailaCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Sends tcXmlfile to UpdateMenusTiles on the same menu-security business class used by
        /// getMenuDetailaAsync and UpdateTilesThmAsync, and returns a string.
        /// </summary>
        public void UpdateMenusTilesAsync(string tcXmlfile, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).UpdateMenusTiles(tcXmlfile);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.UpdateMenusTiles(tcXmlfile);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.UpdateMenusTilesCompleted != null))
                        {
                            this.UpdateMenusTilesCompleted(this, new UpdateMenusTilesCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// The only method whose two-tier path calls no business class; there it reads the value
        /// straight from local configuration.
        /// </summary>
        public void GetStronPassAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // AppSettings returns null for a missing key, and Convert.ToString on a
                        // string returns it as is, so a missing StrongPass key gives handlers a
                        // null result with no exception.
                        mResult = System.Convert.ToString(System.Configuration.ConfigurationManager.AppSettings["StrongPass"]);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        // In the remote path the local StrongPass setting is never consulted; the
                        // value is whatever the service's GetStronPass returns.
                        mResult = clientService.GetStronPass();
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.GetStronPassCompleted != null))
                        {
                            this.GetStronPassCompleted(this, new GetStronPassCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Takes no inputs, so userState is the only way to tell overlapping GetDetail requests
        /// apart in GetDetailCompleted.
        /// </summary>
        public void GetDetailAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        // Goes through bllResetSession, the same class saveResetSessionAsync uses,
                        // and returns a clsZipFile.
                        mResult = new BLL.bllResetSession(this.CurrentUserObj).GetDetail();
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.GetDetail();
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.GetDetailCompleted != null))
                        {
                            this.GetDetailCompleted(this, new GetDetailCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Passes tcOperator to saveResetSession. The string result is delivered through
        /// saveResetSessionCompletedEvenArgs, the same way as the other string results.
        /// </summary>
        public void saveResetSessionAsync(string tcOperator, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllResetSession(this.CurrentUserObj).saveResetSession(tcOperator);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.saveResetSession(tcOperator);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.saveResetSessionCompleted != null))
                        {
                            this.saveResetSessionCompleted(this, new saveResetSessionCompletedEvenArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

        /// <summary>
        /// Forwards the file name, old and new client codes, exchange, operation, book type and
        /// transaction date, in that order, to UpdateClientNameWithNetRate on bllAutoTransUpload.
        /// cOldClientCode and cNewClientCode are adjacent strings, so swapping them still compiles.
        /// </summary>
        public void UpdateClientNameWithNetRateAsync(string cFileName, string cOldClientCode, string cNewClientCode, string cExchCode, string cExchangeOperation, string cBooktypeCode, System.DateTime dTransactionDate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).UpdateClientNameWithNetRate(cFileName, cOldClientCode, cNewClientCode, cExchCode, cExchangeOperation, cBooktypeCode, dTransactionDate);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.UpdateClientNameWithNetRate(cFileName, cOldClientCode, cNewClientCode, cExchCode, cExchangeOperation, cBooktypeCode, dTransactionDate);
                    }
                }
                catch (System.Exception ex) 
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.UpdateClientNameWithNetRateCompleted != null))
                        {
                            // As elsewhere, the clsZipFile result and any caught exception reach
                            // the handler only through these event args, on the UI thread.
                            this.UpdateClientNameWithNetRateCompleted(this, new UpdateClientNameWithNetRateCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }

    }
}
