/*
 * Each public ...Async method here starts background work and reports back only through a matching
 * Completed event raised on the WPF UI thread. Inside the task the TwoTier flag picks the route:
 * when set, a new object from the BLL namespace, built from CurrentUserObj, does the work in
 * process; otherwise ServiceFactory creates a fresh MainReportsServiceClient and its synchronous
 * operation is called. Any exception from either route is caught and kept, so results and error
 * travel together. The task then queues a delegate on Application.Current's dispatcher, which
 * raises the event only if it has subscribers, passing the results in an object array with the
 * caught exception, false and the caller's userState.
 */
namespace FenraTo.MainReportProxy {
    using FenraTo;
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.ServiceModel;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        /// <summary>
        /// Returns as soon as the work is queued; the caller gets no Task or return value, so
        /// getdosbrokdatecompareCompleted is the only way to see the result. Several calls can be
        /// in flight at once and each raises the same event, so userState is what tells their
        /// completions apart.
        /// </summary>
        public void getdosbrokdatecompareAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            // The lambda captures every argument and this, and runs on the scheduler StartNew
            // picks rather than the caller's thread, so nothing inside may touch UI objects until
            // the dispatcher hop below.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // These locals start as null or empty. If the call throws, whatever they hold at
                // that moment is what the event carries next to the exception, so handlers should
                // check the error before trusting the results.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try {
                    // TwoTier chooses in-process execution: a new bllContractRegister built from
                    // CurrentUserObj does the work, with no service round trip.
                    if (this.TwoTier) {
                        // The business layer takes the output type as a ref argument after
                        // OrderBy, whereas the proxy call below takes it as the first, out
                        // argument; both positions have to change together if the signature
                        // changes.
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).getdosbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy, ref p_OutputType);
                    }
                    else {
                        // The remote route creates a separate client for this call only, from
                        // ServiceFactory rather than reusing this instance, and runs its blocking
                        // operation on the background thread.
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.getdosbrokdatecompare(out p_OutputType, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy);
                    }
                }
                catch (System.Exception ex) {
                    // A failure from either route is stored instead of rethrown, so the error
                    // reaches subscribers through the event arguments rather than ending the task.
                    _Exception = ex;
                }
                // BeginInvoke queues the completion onto the WPF UI thread and does not wait, so
                // handlers may touch controls. Application.Current must exist when the task
                // reaches this point, or no completion is delivered.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs on the UI thread at delivery time, so a handler
                    // removed before then is not called, and with no subscriber the result is
                    // dropped.
                    if ((object.ReferenceEquals(this.getdosbrokdatecompareCompleted, null) != true)) {
                        // Results are packed in the order mResult, then p_OutputType. The false
                        // passed with the exception is the same for every call here, since nothing
                        // in this method cancels.
                        this.getdosbrokdatecompareCompleted(this, new getdosbrokdatecompareCompletedEventArgs(new object[] {
                                        mResult,
                                        p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same background pattern as getdosbrokdatecompareAsync, but without an output type: the
        /// event carries a single zip-file result.
        /// </summary>
        public void NbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Both routes take the same eight arguments in the same order, so the two
                        // calls have to change together.
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.NbfcctrlCompleted, null) != true)) {
                        // Only mResult is packed, so handlers find one element in the results
                        // array.
                        this.NbfcctrlCompleted(this, new NbfcctrlCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Adds file type, copies, file name and ordering to the NbfcctrlAsync inputs, and like
        /// getdosbrokdatecompareAsync also returns an output type string.
        /// </summary>
        public void DosNbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        // Here the business layer gets ref p_OutputType between OrderBy and
                        // tnTransfermodeclearance, while the proxy below takes it first as an out
                        // argument; tnTransfermodeclearance is last on both routes.
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).DosNbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, ref p_OutputType, tnTransfermodeclearance);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.DosNbfcctrl(out p_OutputType, tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, tnTransfermodeclearance);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.DosNbfcctrlCompleted, null) != true)) {
                        // Results array order is mResult, then p_OutputType, matching
                        // getdosbrokdatecompareAsync.
                        this.DosNbfcctrlCompleted(this, new DosNbfcctrlCompletedEventArgs(new object[] {
                                        mResult,
                                        p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Filters by commodity firm and returns three values: a zip result, an output file name
        /// and a second clsZipFile.
        /// </summary>
        public void GetIvrMasterDetailsAsync(string tcCommodityFirmFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string tcOutputFile = string.Empty;
                // vFileDetail stays null unless the ref or out argument below fills it, which also
                // holds after a failure.
                Model.clsZipFile vFileDetail = null;
                try {
                    if (this.TwoTier) {
                        // This one goes through bllIVRMaster rather than bllContractRegister; both
                        // extra outputs come back by ref here and as the first two out arguments
                        // on the proxy.
                        mResult = new BLL.bllIVRMaster(this.CurrentUserObj).GetIvrMasterDetails(tcCommodityFirmFilter, ref tcOutputFile, ref vFileDetail);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.GetIvrMasterDetails(out tcOutputFile, out vFileDetail, tcCommodityFirmFilter);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.GetIvrMasterDetailsCompleted, null) != true)) {
                        // Array order is mResult, tcOutputFile, vFileDetail, so handlers find
                        // three elements.
                        this.GetIvrMasterDetailsCompleted(this, new GetIvrMasterDetailsCompletedEventArgs(new object[] {
                                        mResult,
                                        tcOutputFile,
                                        vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same pattern with three filter strings and three dates, returning one zip result.
        /// </summary>
        public void DematreversalAsync(string tcInternalfilter, string tcDematsettlementfilter, string tcInternalcode, System.DateTime tdSettleTrDate, System.DateTime tdDematTrDate, System.DateTime tdPurcTrDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Both routes pass the six arguments in the same order, filters first and
                        // dates last.
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).Dematreversal(tcInternalfilter, tcDematsettlementfilter, tcInternalcode, tdSettleTrDate, tdDematTrDate, tdPurcTrDate);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.Dematreversal(tcInternalfilter, tcDematsettlementfilter, tcInternalcode, tdSettleTrDate, tdDematTrDate, tdPurcTrDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.DematreversalCompleted, null) != true)) {
                        this.DematreversalCompleted(this, new DematreversalCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns a string rather than a zip file; tnRevSettlement is declared and forwarded as a
        /// string on both routes.
        /// </summary>
        public void SaveDematreversalAsync(string tcXmlFilename, System.DateTime tdTransactiondate, string tcInternalcode, string tcRevExchange, string tcReverseBooktype, string tnRevSettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                // mResult starts null and stays null when the call fails, so a null result alone
                // does not show an error; the exception does.
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).SaveDematreversal(tcXmlFilename, tdTransactiondate, tcInternalcode, tcRevExchange, tcReverseBooktype, tnRevSettlement);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.SaveDematreversal(tcXmlFilename, tdTransactiondate, tcInternalcode, tcRevExchange, tcReverseBooktype, tnRevSettlement);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.SaveDematreversalCompleted, null) != true)) {
                        this.SaveDematreversalCompleted(this, new SaveDematreversalCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same pattern as NbfcctrlAsync with seven inputs and a zip result, raising
        /// ProvisionalauctiondrCompleted, whose handler field uses the lock-free add and remove
        /// described with it.
        /// </summary>
        public void ProvisionalauctiondrAsync(int tnDratleastavg, string tcInternalsettlementfilter, string tcCashsettlementfilter, int tnMarkuppercentage, System.DateTime tdTransactiondate, int tnApplystdrate, int tnInternalshortage, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The integer flags and the markup percentage are forwarded unchanged; the
                        // order is the same on both routes.
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).Provisionalauctiondr(tnDratleastavg, tcInternalsettlementfilter, tcCashsettlementfilter, tnMarkuppercentage, tdTransactiondate, tnApplystdrate, tnInternalshortage);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.Provisionalauctiondr(tnDratleastavg, tcInternalsettlementfilter, tcCashsettlementfilter, tnMarkuppercentage, tdTransactiondate, tnApplystdrate, tnInternalshortage);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.ProvisionalauctiondrCompleted, null) != true)) {
                        this.ProvisionalauctiondrCompleted(this, new ProvisionalauctiondrCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the XML file name plus reversal book type, exchange number and date, and returns a
        /// string result.
        /// </summary>
        public void SaveProvauctiondrAsync(string tcXmlFilename, string tcReversalbooktype, int tnRevStockexchange, System.DateTime tdReversalDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                // As with SaveDematreversalAsync, null here means either a failure or a null
                // answer from the call; only the exception separates them.
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllContractRegister(this.CurrentUserObj).SaveProvauctiondr(tcXmlFilename, tcReversalbooktype, tnRevStockexchange, tdReversalDate);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.SaveProvauctiondr(tcXmlFilename, tcReversalbooktype, tnRevStockexchange, tdReversalDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.SaveProvauctiondrCompleted, null) != true)) {
                        this.SaveProvauctiondrCompleted(this, new SaveProvauctiondrCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs besides userState. On the in-process route bllDigitallySignedReports
        /// serves this and the next three methods.
        /// </summary>
        public void getreportdetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Each call builds its own bllDigitallySignedReports from CurrentUserObj,
                        // so no business-layer state is shared between calls.
                        mResult = new BLL.bllDigitallySignedReports(this.CurrentUserObj).getreportdetails();
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.getreportdetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.getreportdetailsCompleted, null) != true)) {
                        this.getreportdetailsCompleted(this, new getreportdetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns a string; null reaches the handler both on failure and when the call itself
        /// returns null.
        /// </summary>
        public void getUserProfDownldLoctnAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllDigitallySignedReports(this.CurrentUserObj).getUserProfDownldLoctn();
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.getUserProfDownldLoctn();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.getUserProfDownldLoctnCompleted, null) != true)) {
                        this.getUserProfDownldLoctnCompleted(this, new getUserProfDownldLoctnCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Asks for a single integer with no inputs besides userState.
        /// </summary>
        public void CheckCommodityFirmAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                // mResult is an int starting at 0, so after a failure handlers receive 0 together
                // with the exception; a genuine 0 and a failed call differ only by the error.
                int mResult = 0;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllDigitallySignedReports(this.CurrentUserObj).CheckCommodityFirm();
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.CheckCommodityFirm();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.CheckCommodityFirmCompleted, null) != true)) {
                        this.CheckCommodityFirmCompleted(this, new CheckCommodityFirmCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// pdfStatuslist is captured by the lambda and used later on the background thread; on the
        /// TwoTier route the business layer receives that same list instance, so the caller should
        /// leave it unchanged until the event fires.
        /// </summary>
        public void CombineDatFilesServAsync(System.Collections.Generic.List<Model.PDFStatus> pdfStatuslist, string RptLocation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // RptLocation is passed straight through after the list on both routes.
                        mResult = new BLL.bllDigitallySignedReports(this.CurrentUserObj).CombineDatFilesServ(pdfStatuslist, RptLocation);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.CombineDatFilesServ(pdfStatuslist, RptLocation);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.CombineDatFilesServCompleted, null) != true)) {
                        this.CombineDatFilesServCompleted(this, new CombineDatFilesServCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes six strings, including the transaction date as text, and returns a string result.
        /// </summary>
        public void OpenPositionLimitAsync(string tcOptionName, string tcTransDate, string tcExchange, string tcFilename, string tcFileName1, string tcFileName2, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // In process this calls GetOpenPositionLimit on bllImportMarginStatement
                        // while the proxy operation is named OpenPositionLimit; both take the six
                        // strings in the same order.
                        mResult = new BLL.bllImportMarginStatement(this.CurrentUserObj).GetOpenPositionLimit(tcOptionName, tcTransDate, tcExchange, tcFilename, tcFileName1, tcFileName2);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.OpenPositionLimit(tcOptionName, tcTransDate, tcExchange, tcFilename, tcFileName1, tcFileName2);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.OpenPositionLimitCompleted, null) != true)) {
                        this.OpenPositionLimitCompleted(this, new OpenPositionLimitCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes a single Option string and returns a zip result.
        /// </summary>
        public void GetExchangeAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In process this maps to getExchangeDetails on bllImportMarginStatement;
                        // Option is forwarded unchanged on both routes.
                        mResult = new BLL.bllImportMarginStatement(this.CurrentUserObj).getExchangeDetails(Option);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.GetExchange(Option);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.GetExchangeCompleted, null) != true)) {
                        this.GetExchangeCompleted(this, new GetExchangeCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes exchange and book type codes, a settlement number and a scrip master file name,
        /// returning a zip result.
        /// </summary>
        public void GetCALTATRAContractScAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In process the method is GetCALTATRAContract, without the Sc suffix used
                        // by the proxy operation and the event.
                        mResult = new BLL.bllImportMarginStatement(this.CurrentUserObj).GetCALTATRAContract(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.GetCALTATRAContractSc(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.GetCALTATRAContractScCompleted, null) != true)) {
                        this.GetCALTATRAContractScCompleted(this, new GetCALTATRAContractScCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes exchange, book type, settlement, filter, date, depository and option, returning a
        /// zip result.
        /// </summary>
        public void PoaTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDematsettlementfilter, System.DateTime tdTransactiondate, string tcDepository, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Handled in process by bllTransactionBook, which also serves
                        // PoaTransferaddAsync below.
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).PoaTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcDematsettlementfilter, tdTransactiondate, tcDepository, tcOption);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.PoaTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcDematsettlementfilter, tdTransactiondate, tcDepository, tcOption);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.PoaTransferCompleted, null) != true)) {
                        this.PoaTransferCompleted(this, new PoaTransferCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends an instruction XML file name with tcOption and returns a string; null can mean a
        /// failure, so handlers should read the error first.
        /// </summary>
        public void PoaTransferaddAsync(string tcInstructionxmlfile, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // Same bllTransactionBook class as PoaTransferAsync, built fresh for this
                        // call.
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).PoaTransferadd(tcInstructionxmlfile, tcOption);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.PoaTransferadd(tcInstructionxmlfile, tcOption);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.PoaTransferaddCompleted, null) != true)) {
                        this.PoaTransferaddCompleted(this, new PoaTransferaddCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes a file name and an option name and returns a zip result.
        /// </summary>
        public void InsertDebarredEntiryAsync(string tcFilename, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Goes through bllImportMarginStatement in process; both routes take the
                        // file name before the option name.
                        mResult = new BLL.bllImportMarginStatement(this.CurrentUserObj).InsertDebarredEntiry(tcFilename, tcOptionName);
                    }
                    else {
                        MainReportsServiceClient proxyProxy = ServiceFactory.CreateMainReportsClient();
                        mResult = proxyProxy.InsertDebarredEntiry(tcFilename, tcOptionName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((object.ReferenceEquals(this.InsertDebarredEntiryCompleted, null) != true)) {
                        // One-element results array, raised on the UI thread like every other
                        // completion here.
                        this.InsertDebarredEntiryCompleted(this, new InsertDebarredEntiryCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
