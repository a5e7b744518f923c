/*
 * Runs each service operation as a background task and reports its outcome through a matching
 * Completed event on the WPF UI thread. Inside the task, the TwoTier flag chooses the path: true
 * calls a business-layer class in this process, built with CurrentUserObj, and false creates a
 * service client through FenraTo.ServiceFactory and calls the operation of the same name. Any
 * exception is caught and stored, never rethrown. Control then always moves to the dispatcher,
 * which packs the result values and the error into the operation's CompletedEventArgs along with
 * the caller's userState. Callers must subscribe to the Completed event to receive anything, since
 * each method returns void as soon as the task is queued.
 */
namespace FenraTo.SystemSupportProxy {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Diagnostics;
    using System.Collections.Generic;
    using System.ServiceModel;
    
    
    /// <summary>
    /// SystemSupportService
    ///</summary>
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<FenraTo.SystemSupportProxy.SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService {

        /// <summary>
        /// Starts the global position margin calculation and returns at once. Besides the main zip
        /// result it collects seven secondary outputs (a CSV name, five more zip objects and an XML
        /// file name), and all eight reach globalposmargincalcCompleted together. The many flag
        /// arguments are int values and are passed through unchanged on both paths. userState is
        /// not read here and is only handed back in the event args, so a caller running several
        /// calculations can tell the replies apart.
        /// </summary>
        public void globalposmargincalcAsync(System.DateTime tdMarketdate, int tnDatasessionid, string tcNsefocode, string tcMcxcurcode, string tcNsecurcode, string tcBsefocode, System.DateTime tdIllstartdate, System.DateTime tdTransactiondate, System.DateTime tdFinancedate, int tnSettlement, string tcBackend, int tnBenstocks, int tnLasPoastock, System.DateTime tdPoadate, System.DateTime tdBentopooldate, System.DateTime tdBentopoolenddate, string tcXmlmarginfile, int tnEnablerules, string tcFilepath, int tnPoamovement, string tcMcxfocode, int tnEntireclients, string tcBsecurcode, int tnClearbalance, int tnMasterstockposition, int tnBentopoolactualcr, System.DateTime tdMtmfinancedate, string tcMcxcomexchange, string tcNcdexcomexchange, string tcNmceexchange, int tnApplybouncedebit, System.DateTime tdMargincrdate, int tnIgnorespan, int tnFamilymargincredit, int tnPersonalpoastocks, int tnExcludecashmargin, System.DateTime tdMargincr1date, int tnNetMtmcredit, int tnExcludeSebimtf, string tcIcexexchangecode, System.DateTime tdTplus1date, int tnApplyCommoditylogic, string tcBsecomexchange, string tcNsecomexchange, int tnIgnorecusaaccount, string tcBsecashexchange, string tcNsecashexchange, int tnPledgeinvocation, System.DateTime tdMtmplus2financedate, int tnIncludet1credit, System.DateTime tdTranminus2date, System.DateTime tdTranminus1date, System.DateTime tdTranminus3date, int tnFullEarlypayincredit, int tnExcludefomargin, int tnIgnoremarginbenefit, object userState = null) {
            // StartNew queues the delegate on the default task scheduler, so the calculation runs
            // off the calling thread. Nothing here waits on or keeps the Task, so the only result
            // channel is the event raised at the end.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null unless the try block throws, so the event args carry either a null
                // error with the results or the caught exception.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // These outputs start as empty strings or nulls because the in-process call takes
                // them by ref, and C# requires a ref argument to be definitely assigned first. If
                // the call throws, handlers see these starting values, or whatever the call had
                // set before it failed.
                string CsvFileName = string.Empty;
                Model.clsZipFile mPOAStock = null;
                Model.clsZipFile mCollateralII = null;
                Model.clsZipFile mBentoClient = null;
                Model.clsZipFile mCollateral = null;
                Model.clsZipFile mDemat = null;
                string vXmlFileName = string.Empty;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    // TwoTier selects direct business-layer execution under the current user's
                    // context instead of going through a service client.
                    if (this.TwoTier) {
                        // The in-process signature places the seven ref outputs in the middle,
                        // after tdMargincrdate and before tnIgnorespan, so their position differs
                        // from the service call below. Keep both argument lists in step when
                        // parameters are added.
                        mResult = new BLL.bllMarginMoney(this.CurrentUserObj).globalposmargincalc(tdMarketdate, tnDatasessionid, tcNsefocode, tcMcxcurcode, tcNsecurcode, tcBsefocode, tdIllstartdate, tdTransactiondate, tdFinancedate, tnSettlement, tcBackend, tnBenstocks, tnLasPoastock, tdPoadate, tdBentopooldate, tdBentopoolenddate, tcXmlmarginfile, tnEnablerules, tcFilepath, tnPoamovement, tcMcxfocode, tnEntireclients, tcBsecurcode, tnClearbalance, tnMasterstockposition, tnBentopoolactualcr, tdMtmfinancedate, tcMcxcomexchange, tcNcdexcomexchange, tcNmceexchange, tnApplybouncedebit, tdMargincrdate, ref CsvFileName, ref mPOAStock, ref mCollateralII, ref mBentoClient, ref mCollateral, ref mDemat, ref vXmlFileName, tnIgnorespan, tnFamilymargincredit, tnPersonalpoastocks, tnExcludecashmargin, tdMargincr1date, tnNetMtmcredit, tnExcludeSebimtf, tcIcexexchangecode, tdTplus1date, tnApplyCommoditylogic, tcBsecomexchange, tcNsecomexchange, tnIgnorecusaaccount, tcBsecashexchange, tcNsecashexchange, tnPledgeinvocation, tdMtmplus2financedate, tnIncludet1credit, tdTranminus2date, tdTranminus1date, tdTranminus3date, tnFullEarlypayincredit, tnExcludefomargin, tnIgnoremarginbenefit);
                    }
                    else {
                        // A new service client is obtained for every call, and the reference stays
                        // local to this task.
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        // Here the seven outputs come first as out parameters, ahead of all
                        // inputs, and an out argument is overwritten whatever its starting value
                        // was.
                        mResult = client.globalposmargincalc(out CsvFileName, out mPOAStock, out mCollateralII, out mBentoClient, out mCollateral, out mDemat, out vXmlFileName, tdMarketdate, tnDatasessionid, tcNsefocode, tcMcxcurcode, tcNsecurcode, tcBsefocode, tdIllstartdate, tdTransactiondate, tdFinancedate, tnSettlement, tcBackend, tnBenstocks, tnLasPoastock, tdPoadate, tdBentopooldate, tdBentopoolenddate, tcXmlmarginfile, tnEnablerules, tcFilepath, tnPoamovement, tcMcxfocode, tnEntireclients, tcBsecurcode, tnClearbalance, tnMasterstockposition, tnBentopoolactualcr, tdMtmfinancedate, tcMcxcomexchange, tcNcdexcomexchange, tcNmceexchange, tnApplybouncedebit, tdMargincrdate, tnIgnorespan, tnFamilymargincredit, tnPersonalpoastocks, tnExcludecashmargin, tdMargincr1date, tnNetMtmcredit, tnExcludeSebimtf, tcIcexexchangecode, tdTplus1date, tnApplyCommoditylogic, tcBsecomexchange, tcNsecomexchange, tnIgnorecusaaccount, tcBsecashexchange, tcNsecashexchange, tnPledgeinvocation, tdMtmplus2financedate, tnIncludet1credit, tdTranminus2date, tdTranminus1date, tdTranminus3date, tnFullEarlypayincredit, tnExcludefomargin, tnIgnoremarginbenefit);
                    }
                }
                catch (System.Exception ex) {
                    // Catching every exception means a failure in either path still reaches the
                    // dispatch step below, and handlers then receive it as the error.
                    _Exception = ex;
                }
                // BeginInvoke queues the raise on the dispatcher of the running WPF Application
                // and does not wait for it. This needs System.Windows.Application.Current to be
                // set, so these methods depend on a live WPF application.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs on the UI thread when the queued action executes, so a
                    // handler attached after the Async call but before dispatch still receives the
                    // result. With no handler attached, the result is dropped.
                    if ((this.globalposmargincalcCompleted != null)) {
                        // Results are packed in a fixed order: the main zip result first, then CSV
                        // name, POA stock, collateral II, ben-to-client, collateral, demat and XML
                        // file name. A consumer that reads them by position depends on this order.
                        // The cancelled flag is passed as false, because no path here cancels.
                        this.globalposmargincalcCompleted(this, new globalposmargincalcCompletedEventArgs(new object[] {
                                        mResult,
                                        CsvFileName,
                                        mPOAStock,
                                        mCollateralII,
                                        mBentoClient,
                                        mCollateral,
                                        mDemat,
                                        vXmlFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Starts the margin export across the exchange segments named by its file, exchange and
        /// header arguments, and reports a single zip result through marginexportCompleted. Unlike
        /// the calculation above it has no extra outputs, so its result array holds one entry.
        /// </summary>
        public void marginexportAsync(string tcMtmrepxmlfile, string tcNsefoxmlfile, string tcNsecurxmlfile, string tcMcxcurxmlfile, string tcBsefxmlfile, string tcMcxfoxmlfile, string tcNsemarginfile, string tcNsecurmarginfile, string tcMcxcurmarginfile, string tcBsefmarginfile, string tcNseexchange, string tcNsecurexchange, string tcMcxcurexchange, string tcBsefexchange, System.DateTime tdTransactiondate, string tcMcxcapexchange, string tcMcxcapmarginfile, int tnDatasessionid, string tcFilepath, string tcBackend, string tcBsecurxmlfile, string tcBsecurcode, string tcBsecurmarginfile, string tcMcxcomexchange, string tcMcxcommarginfile, string tcMcxcomxmlfile, string tcNcdexexchange, string tcNcdexmarginfile, string tcNcdexxmlfile, string tcNmceexchange, string tcNmceexchangefile, string tcNmcexmlfile, string NcdxHeader, string tcIcexexchange, string tcIcexexchangefile, string Icexheader, string NmceHeader, int tnEntireclients, int tnSettlement, int tnIncludecollformtm, string tcNsecomexchange, string tcNsecomexchangefile, string tcBsecomexchange, string tcBsecomexchangefile, string tcNsecashexchange, string tcNsecashexchangefile, string tcBsecashexchange, string tcBsecashexchangefile, object userState = null) {
            // The export runs on a background task, and the method returns before it starts.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Left null if the export throws, so handlers should read the error before they
                // use the result.
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    // Both branches take the same arguments in the same order, since this
                    // operation has no ref or out outputs.
                    if (this.TwoTier) {
                        mResult = new BLL.bllMarginMoney(this.CurrentUserObj).marginexport(tcMtmrepxmlfile, tcNsefoxmlfile, tcNsecurxmlfile, tcMcxcurxmlfile, tcBsefxmlfile, tcMcxfoxmlfile, tcNsemarginfile, tcNsecurmarginfile, tcMcxcurmarginfile, tcBsefmarginfile, tcNseexchange, tcNsecurexchange, tcMcxcurexchange, tcBsefexchange, tdTransactiondate, tcMcxcapexchange, tcMcxcapmarginfile, tnDatasessionid, tcFilepath, tcBackend, tcBsecurxmlfile, tcBsecurcode, tcBsecurmarginfile, tcMcxcomexchange, tcMcxcommarginfile, tcMcxcomxmlfile, tcNcdexexchange, tcNcdexmarginfile, tcNcdexxmlfile, tcNmceexchange, tcNmceexchangefile, tcNmcexmlfile, NcdxHeader, tcIcexexchange, tcIcexexchangefile, Icexheader, NmceHeader, tnEntireclients, tnSettlement, tnIncludecollformtm, tcNsecomexchange, tcNsecomexchangefile, tcBsecomexchange, tcBsecomexchangefile, tcNsecashexchange, tcNsecashexchangefile, tcBsecashexchange, tcBsecashexchangefile);
                    }
                    else {
                        // A fresh service client is created for this call only.
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.marginexport(tcMtmrepxmlfile, tcNsefoxmlfile, tcNsecurxmlfile, tcMcxcurxmlfile, tcBsefxmlfile, tcMcxfoxmlfile, tcNsemarginfile, tcNsecurmarginfile, tcMcxcurmarginfile, tcBsefmarginfile, tcNseexchange, tcNsecurexchange, tcMcxcurexchange, tcBsefexchange, tdTransactiondate, tcMcxcapexchange, tcMcxcapmarginfile, tnDatasessionid, tcFilepath, tcBackend, tcBsecurxmlfile, tcBsecurcode, tcBsecurmarginfile, tcMcxcomexchange, tcMcxcommarginfile, tcMcxcomxmlfile, tcNcdexexchange, tcNcdexmarginfile, tcNcdexxmlfile, tcNmceexchange, tcNmceexchangefile, tcNmcexmlfile, NcdxHeader, tcIcexexchange, tcIcexexchangefile, Icexheader, NmceHeader, tnEntireclients, tnSettlement, tnIncludecollformtm, tcNsecomexchange, tcNsecomexchangefile, tcBsecomexchange, tcBsecomexchangefile, tcNsecashexchange, tcNsecashexchangefile, tcBsecashexchange, tcBsecashexchangefile);
                    }
                }
                catch (System.Exception ex) {
                    // The stored exception becomes the error in the event args, and the event is
                    // still raised.
                    _Exception = ex;
                }
                // Completion is marshalled to the UI thread so that handlers can touch WPF
                // controls directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.marginexportCompleted != null)) {
                        this.marginexportCompleted(this, new marginexportCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches exchange details for a transaction date and reports them through
        /// GetExchangeDetailsCompleted. OptionName defaults to an empty string and is forwarded as
        /// given, so omitting it sends "" rather than null.
        /// </summary>
        public void GetExchangeDetailsAsync(System.DateTime ldTranDate, string OptionName = "", object userState = null) {
            // Work is done on a pool thread, and the caller gets control back at once.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // In-process execution uses the same margin business class as the
                        // calculation and export above.
                        mResult = new BLL.bllMarginMoney(this.CurrentUserObj).GetExchangeDetails(ldTranDate, OptionName);
                    }
                    else {
                        // Used when TwoTier is false, so the operation runs through a service
                        // client.
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetExchangeDetails(ldTranDate, OptionName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The event is raised on the UI thread even when the fetch failed, in which case
                // the result is null and the error is set.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetExchangeDetailsCompleted != null)) {
                        this.GetExchangeDetailsCompleted(this, new GetExchangeDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Uploads beneficiary data from the given XML file and reports a zip result through
        /// GetBenuploadCompleted.
        /// </summary>
        public void GetBenuploadAsync(string tcXmlfile, object userState = null) {
            // Runs the upload on a background task so the caller's thread is not held.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process method is named GetBeneficiarydet, not GetBenupload, so a
                        // search by the service name alone will not find this path.
                        mResult = new BLL.bllBeneficiaryupload(this.CurrentUserObj).GetBeneficiarydet(tcXmlfile);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        // The service path calls GetBenupload with the same single argument.
                        mResult = client.GetBenupload(tcXmlfile);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Packs the one result with any caught exception and queues the raise on the UI
                // dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetBenuploadCompleted != null)) {
                        this.GetBenuploadCompleted(this, new GetBenuploadCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Requests the beneficiary DP list. It takes no arguments apart from the optional
        /// userState and reports through GetBenDPlistCompleted.
        /// </summary>
        public void GetBenDPlistAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process equivalent is GetBendpdet on the beneficiary upload
                        // class.
                        mResult = new BLL.bllBeneficiaryupload(this.CurrentUserObj).GetBendpdet();
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetBenDPlist();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Handlers receive a null result whenever either path threw.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetBenDPlistCompleted != null)) {
                        this.GetBenDPlistCompleted(this, new GetBenDPlistCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Runs the beneficiary-to-client step for an XML file and a list of exchange entries. Its
        /// result is a string, not a zip object, and it reports through ExecubentoclientCompleted.
        /// On the in-process path the business class receives the caller's own list instance, while
        /// the service path sends it as part of a serialized request.
        /// </summary>
        public void ExecubentoclientAsync(string tcXmlfile, System.Collections.Generic.List<Model.BenExchlist> _listExch, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // The result type here is string, so handlers must cast accordingly; it stays null
                // on failure.
                string mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process method is named Executebentoclinsert, which differs from
                        // the service operation name.
                        mResult = new BLL.bllBeneficiaryupload(this.CurrentUserObj).Executebentoclinsert(tcXmlfile, _listExch);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.Execubentoclient(tcXmlfile, _listExch);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // As elsewhere, the event is raised whether or not an exception was stored.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ExecubentoclientCompleted != null)) {
                        this.ExecubentoclientCompleted(this, new ExecubentoclientCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Saves the invalid beneficiary records in the list under the given option and reports a
        /// zip result through SaveInvalidBenfecRecCompleted. The list is passed as it is, and no
        /// check is made here for null or empty input.
        /// </summary>
        public void SaveInvalidBenfecRecAsync(System.Collections.Generic.List<Model.Beneficiaryupload> objlstbenup, string lcOption, object userState = null) {
            // Saving happens on a background task, and the caller gets control back before it
            // starts.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process method is SaveInvalidBenficRecords, while the service
                        // call uses SaveInvalidBenfecRec.
                        mResult = new BLL.bllBeneficiaryupload(this.CurrentUserObj).SaveInvalidBenficRecords(objlstbenup, lcOption);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.SaveInvalidBenfecRec(objlstbenup, lcOption);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Completion, success or failure, reaches SaveInvalidBenfecRecCompleted on the UI
                // thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SaveInvalidBenfecRecCompleted != null)) {
                        this.SaveInvalidBenfecRecCompleted(this, new SaveInvalidBenfecRecCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Checks a client code and reports the zip result through CheckClientCodeCompleted. The
        /// code string is passed unchanged, so any trimming or case handling belongs to the
        /// business class or the service.
        /// </summary>
        public void CheckClientCodeAsync(string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process method is CheckClientcode, which differs in case from the
                        // service operation.
                        mResult = new BLL.bllBeneficiaryupload(this.CurrentUserObj).CheckClientcode(tcClientcode);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.CheckClientCode(tcClientcode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Handlers get the outcome on the UI thread, and the userState is echoed back.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.CheckClientCodeCompleted != null)) {
                        this.CheckClientCodeCompleted(this, new CheckClientCodeCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches company details, with no inputs, and reports them through
        /// GetCompDetailsCompleted.
        /// </summary>
        public void GetCompDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process path calls getcompanydetails on the beneficiary upload
                        // class, while the service path calls GetCompDetails.
                        mResult = new BLL.bllBeneficiaryupload(this.CurrentUserObj).getcompanydetails();
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetCompDetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The result is null if the lookup threw, and the event still fires.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetCompDetailsCompleted != null)) {
                        this.GetCompDetailsCompleted(this, new GetCompDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches user details for a role and reports a zip result through
        /// getUserDetailsCompleted. From here on, the in-process path uses the menu-level security
        /// class instead of the beneficiary upload class.
        /// </summary>
        public void getUserDetailsAsync(string lcRole, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // Uses the menu-level security business class in process, under the
                        // current user's context.
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).getUserDetails(lcRole);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getUserDetails(lcRole);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The completion is queued on the UI dispatcher and raised only if a handler is
                // attached by then.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getUserDetailsCompleted != null)) {
                        this.getUserDetailsCompleted(this, new getUserDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches role grid details for a role and an operation type, and reports through
        /// getRoleGridDetailsCompleted. Both strings are forwarded unchanged on either path.
        /// </summary>
        public void getRoleGridDetailsAsync(string lcRole, string OpType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // Argument order, role then operation type, is the same in both branches.
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).getRoleGridDetails(lcRole, OpType);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getRoleGridDetails(lcRole, OpType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The result or error reaches the UI thread through getRoleGridDetailsCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getRoleGridDetailsCompleted != null)) {
                        this.getRoleGridDetailsCompleted(this, new getRoleGridDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Applies a menu-level security action for a user, with the role list sent as a byte array
        /// and the remaining settings as strings. It reports a string result through
        /// ExProcMenuLvlSecCompleted. Every argument is forwarded unchanged, so any checks, for
        /// example comparing the password with its confirmation, happen in the business class or
        /// the service.
        /// </summary>
        public void ExProcMenuLvlSecAsync(byte[] RoleList, string UserAction, string lcUsername, string lcPassword, string lcConfPassword, string lcProfile, string icpasswordexpire, string iclocked, string icadmin, string lcResetPass, string lcMobile, string lcEmailId, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // A string result, null if the operation threw before returning.
                string mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // Both paths take the twelve arguments in the same order, so a new
                        // parameter must be added at matching positions in each call.
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).ExProcMenuLvlSec(RoleList, UserAction, lcUsername, lcPassword, lcConfPassword, lcProfile, icpasswordexpire, iclocked, icadmin, lcResetPass, lcMobile, lcEmailId);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.ExProcMenuLvlSec(RoleList, UserAction, lcUsername, lcPassword, lcConfPassword, lcProfile, icpasswordexpire, iclocked, icadmin, lcResetPass, lcMobile, lcEmailId);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The event fires on the UI thread for both outcomes, so handlers must inspect the
                // error before they trust the string.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ExProcMenuLvlSecCompleted != null)) {
                        this.ExProcMenuLvlSecCompleted(this, new ExProcMenuLvlSecCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Inserts or updates a user's menu settings together with operator, firm, option and
        /// registration details, and reports a string result through UpdateInsertMenusCompleted.
        /// The three int arguments are passed through as they are.
        /// </summary>
        public void UpdateInsertMenusAsync(string UserMenu, string lcoperatorName, string lcFirm, string OptionType, string tcoptionname, int allowclient, int allowusr2save, int regloginno, string regedno, string deviceinfo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Stays null on failure, and otherwise holds the string the business class or the
                // service returned.
                string mResult = null;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process call and the service call share one signature and
                        // argument order.
                        mResult = new BLL.bllMenuLvlSecurity(this.CurrentUserObj).UpdateInsertMenus(UserMenu, lcoperatorName, lcFirm, OptionType, tcoptionname, allowclient, allowusr2save, regloginno, regedno, deviceinfo);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        mResult = client.UpdateInsertMenus(UserMenu, lcoperatorName, lcFirm, OptionType, tcoptionname, allowclient, allowusr2save, regloginno, regedno, deviceinfo);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Completion is marshalled to the UI dispatcher in the same way as the other
                // operations.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpdateInsertMenusCompleted != null)) {
                        this.UpdateInsertMenusCompleted(this, new UpdateInsertMenusCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches DP ID details for an option name. Beside the zip result it yields two file
        /// paths, and all three reach getDPIDdetailsCompleted in one array.
        /// </summary>
        public void getDPIDdetailsAsync(string lcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Both paths start as empty strings because the in-process call takes them by ref.
                // If that call throws before setting them, handlers see empty strings here.
                string FilePath = string.Empty;
                string FilePathMargPledge = string.Empty;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // In process, the two paths are ref arguments placed after the option
                        // name.
                        mResult = new BLL.bllPOABeneficiaryStock(this.CurrentUserObj).getDPIDdetails(lcOptionName, ref FilePath, ref FilePathMargPledge);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        // Through the service they are out arguments placed before the option
                        // name, which is the reverse position of the in-process call.
                        mResult = client.getDPIDdetails(out FilePath, out FilePathMargPledge, lcOptionName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDPIDdetailsCompleted != null)) {
                        // Packed in the order zip result, FilePath, then FilePathMargPledge; a
                        // consumer reading by position depends on this order.
                        this.getDPIDdetailsCompleted(this, new getDPIDdetailsCompletedEventArgs(new object[] {
                                        mResult,
                                        FilePath,
                                        FilePathMargPledge}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Imports POA beneficiary stock for a value date and depository from the named files,
        /// controlled by several int flags, and reports a zip result through PoaBenimpoCompleted.
        /// Only the zip result is put into the event args.
        /// </summary>
        public void PoaBenimpoAsync(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Declared without a value and assigned only in the TwoTier branch, right before
                // it is passed by ref.
                string output;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                try {
                    if (this.TwoTier) {
                        // Must be assigned here because C# rejects passing an unassigned local by
                        // ref.
                        output = string.Empty;
                        // In process, output is passed by ref between nIgnoreinactive and
                        // inindp37file, and SpeedECSV is passed before SHCILNSDLPledge.
                        mResult = new BLL.bllPOABeneficiaryStock(this.CurrentUserObj).PoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, ref output, inindp37file, nIgnorenonpoa, inIncludesaturday, SpeedECSV, SHCILNSDLPledge);
                    }
                    else {
                        client = FenraTo.ServiceFactory.CreateSystemSupportClient();
                        // The service call takes its arguments in their own order, with no output
                        // argument and without SpeedECSV, so keep it separate from the in-process
                        // call when editing.
                        mResult = client.PoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SHCILNSDLPledge);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The import outcome, result or error, is raised on the UI thread with the
                // caller's userState.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.PoaBenimpoCompleted != null)) {
                        this.PoaBenimpoCompleted(this, new PoaBenimpoCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
    }
}
