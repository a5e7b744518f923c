/*
 * Starts report and search operations on a worker task and reports each outcome back on the UI
 * thread through the matching Completed event. Each public Async method copies its arguments, plus
 * userState and the client itself, into a private sealed call object, then passes that object's
 * Invoke method to Task.Factory.StartNew. Invoke creates a fresh service client from
 * ServiceFactory and calls the named operation. It catches any exception, so a failure becomes the
 * Error of the event args rather than escaping the task. It then posts a delegate through the
 * application dispatcher that reads the client's event field and, if set, raises it with the
 * results packed in an object array, the exception and a false cancelled flag.
 */
namespace FenraTo.MainReportProxy {
    using System;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {

















        /// <summary>
        /// Adds PreFinancialYear to the schedule filter set. It is passed as a string and is not
        /// parsed or checked here.
        /// </summary>
        public void getBalanceSheetAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState=null) {
            // Every argument is copied into a new call object, one per request, so two overlapping
            // requests never share state. Client = this is how Invoke later finds this instance's
            // getBalanceSheetCompleted field.
            var view = new BalanceSheetCall {
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tcFirmFilter = tcFirmFilter,
                tcProductFilter = tcProductFilter,
                tnEntireBranch = tnEntireBranch,
                tcBranchfilter = tcBranchfilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntireExchange = tnEntireExchange,
                tcExchangeCode = tcExchangeCode,
                tnPreviousyearComparision = tnPreviousyearComparision,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            // The Task returned by StartNew is not kept, so this method returns at once and the
            // caller learns the outcome only through getBalanceSheetCompleted, which carries the
            // same userState.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The parameters match getBalanceSheet field for field, so the same set of filter values
        /// can drive both reports.
        /// </summary>
        public void getProfitlossAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState=null) {
            // The object is filled exactly like the balance-sheet call object. Only the operation
            // Invoke calls and the event it raises differ.
            var view = new ProfitlossCall {
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tcFirmFilter = tcFirmFilter,
                tcProductFilter = tcProductFilter,
                tnEntireBranch = tnEntireBranch,
                tcBranchfilter = tcBranchfilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntireExchange = tnEntireExchange,
                tcExchangeCode = tcExchangeCode,
                tnPreviousyearComparision = tnPreviousyearComparision,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            // As with the balance sheet, the XML file name comes back as the second element of the
            // result array, not as a return value of this method.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcFilterString is stored unchanged. An empty string or null is passed through without
        /// any check here.
        /// </summary>
        public void getSttClientSearchAsync(int tnAngleSelection, string tcFilterString, int tnIgnoreconfirm, object userState=null) {
            // Only three inputs plus userState are captured. The search result comes back as a
            // single-element result array.
            var view = new SttClientSearchCall {
                tnAngleSelection = tnAngleSelection,
                tcFilterString = tcFilterString,
                tnIgnoreconfirm = tnIgnoreconfirm,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcFilterString and tcOptionType are both strings and sit next to each other, so passing
        /// them by position in the wrong order compiles without any error.
        /// </summary>
        public void getCourierMasterSearchAsync(string tcFilterString, string tcOptionType, object userState=null) {
            // The strings are stored under the same names as the parameters, so the call object
            // holds exactly what the caller passed in each position.
            var view = new CourierMasterSearchCall {
                tcFilterString = tcFilterString,
                tcOptionType = tcOptionType,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcOpType and tcMainstring are both strings and sit next to each other, so passing them
        /// by position in the wrong order compiles without any error.
        /// </summary>
        public void getDebitCreditNoteDetailsAsync(string tcOpType, string tcMainstring, object userState=null) {
            var view = new DebitCreditNoteDetailsCall {
                tcOpType = tcOpType,
                tcMainstring = tcMainstring,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcMainstring is passed unchanged to the call object.
        /// </summary>
        public void getCashBankClientAsync(string tcMainstring, object userState=null) {
            var view = new CashBankClientCall {
                tcMainstring = tcMainstring,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcFileLocation defaults to an empty string rather than null, so callers that omit it
        /// still pass a non-null string. Because it comes before userState, any caller that wants
        /// to supply userState by position must also supply tcFileLocation. Naming the argument
        /// avoids this.
        /// </summary>
        public void FinancedigitalclifilterAsync(string tcClientFilter, int tnSortorder, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyclients, int tnAngleselection, string tcClientnamefilter, string tcDigitalprovider, int tnMergeclientmargin, int tnPrintacctwithouttran, int tnIgnoreinactiveclient, string tcFileLocation="", object userState=null) {
            // tcFileLocation is stored as received. An omitted argument therefore reaches
            // Financedigitalclifilter as an empty string, while an explicit null reaches it as
            // null.
            var view = new FinancedigitalclifilterCall {
                tcClientFilter = tcClientFilter,
                tnSortorder = tnSortorder,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnOnlyclients = tnOnlyclients,
                tnAngleselection = tnAngleselection,
                tcClientnamefilter = tcClientnamefilter,
                tcDigitalprovider = tcDigitalprovider,
                tnMergeclientmargin = tnMergeclientmargin,
                tnPrintacctwithouttran = tnPrintacctwithouttran,
                tnIgnoreinactiveclient = tnIgnoreinactiveclient,
                tcFileLocation = tcFileLocation,
                userState = userState,
                Client = this,
            };

            // Like every method in this class, the work runs on the default task scheduler. Two
            // calls made back to back may therefore finish in either order, and callers must not
            // rely on completion order.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Takes no filters. The method name begins with Get rather than get, but it is queued like
        /// the others.
        /// </summary>
        public void GetFinanceDematConfDetailsAsync(object userState=null) {
            // With no report arguments, the call object holds only userState and the client, which
            // is all Invoke needs to raise GetFinanceDematConfDetailsCompleted.
            var view = new FinanceDematConfDetailsCall {
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        // The state getBalanceSheetAsync captures; Invoke runs the call on the worker and raises getBalanceSheetCompleted on the UI thread.
        private sealed class BalanceSheetCall {
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcMainstring;
            public string tcSubstring;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcFirmFilter;
            public string tcProductFilter;
            public int tnEntireBranch;
            public string tcBranchfilter;
            public int tnEntireZone;
            public string tcZoneFilter;
            public int tnEntireRegion;
            public string tcRegionFilter;
            public int tnEntireExchange;
            public string tcExchangeCode;
            public int tnPreviousyearComparision;
            public string PreFinancialYear;
            /// <summary>
            /// Invoke never reads or changes this value. It is handed back in the event args so a
            /// handler can match the completion to its request.
            /// </summary>
            public object userState;
            /// <summary>
            /// Invoke reads the event field through this reference inside the dispatched delegate,
            /// not when the task starts. The handlers that receive the result are therefore those
            /// subscribed at the moment the UI thread runs it.
            /// </summary>
            public MainReportsServiceClient Client;

            /// <summary>
            /// Runs on the task started by getBalanceSheetAsync, then hands the outcome to the UI
            /// thread. It builds its service client from ServiceFactory on every run and has no
            /// two-tier branch.
            /// </summary>
            public void Invoke() {
                // Starts as null, so a throwing call leaves no result and the handler sees a null
                // first element beside a non-null Error.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Must be initialised because the out argument is only definitely assigned when
                // getBalanceSheet returns normally, while the dispatched lambda reads this
                // variable on every path.
                string tcXMLFileName = default(string);
                System.Exception _Exception = null;
                try {
                    // The client is created inside the try, so a failure to build it is caught and
                    // reported like a failure of getBalanceSheet itself.
                    mResult = ServiceFactory.CreateMainReportsClient().getBalanceSheet(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
                }
                catch (System.Exception ex) {
                    // The exception is stored rather than rethrown, so the task goes on to the
                    // dispatch below and the handler gets one completion with Error set.
                    _Exception = ex;
                }
                // BeginInvoke queues the delegate and returns, so Invoke ends without waiting for
                // the handler. mResult, tcXMLFileName and _Exception are captured by the closure
                // after their final assignment.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The result array order is fixed: index 0 holds the zip result and index 1
                    // the XML file name. If the event field is null, the outcome is dropped.
                    if (Client.getBalanceSheetCompleted != null)
                        Client.getBalanceSheetCompleted(Client, new getBalanceSheetCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            }
        }

        // The state getProfitlossAsync captures; Invoke runs the call on the worker and raises getProfitlossCompleted on the UI thread.
        private sealed class ProfitlossCall {
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcMainstring;
            public string tcSubstring;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcFirmFilter;
            public string tcProductFilter;
            public int tnEntireBranch;
            public string tcBranchfilter;
            public int tnEntireZone;
            public string tcZoneFilter;
            public int tnEntireRegion;
            public string tcRegionFilter;
            public int tnEntireExchange;
            public string tcExchangeCode;
            public int tnPreviousyearComparision;
            public string PreFinancialYear;
            public object userState;
            public MainReportsServiceClient Client;

            /// <summary>
            /// Follows the same steps as BalanceSheetCall.Invoke, but calls getProfitloss and
            /// raises getProfitlossCompleted.
            /// </summary>
            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Initialised for the same reason as in BalanceSheetCall: the out value is only
                // definitely assigned on a normal return.
                string tcXMLFileName = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMainReportsClient().getProfitloss(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Packs the zip result and the XML file name in the same two-slot order as the
                    // balance sheet.
                    if (Client.getProfitlossCompleted != null)
                        Client.getProfitlossCompleted(Client, new getProfitlossCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            }
        }

        // The state getSttClientSearchAsync captures; Invoke runs the call on the worker and raises getSttClientSearchCompleted on the UI thread.
        private sealed class SttClientSearchCall {
            public int tnAngleSelection;
            public string tcFilterString;
            public int tnIgnoreconfirm;
            public object userState;
            public MainReportsServiceClient Client;

            /// <summary>
            /// This operation has no out file name, unlike the two report calls, so the result
            /// array has a single slot.
            /// </summary>
            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tnAngleSelection, tcFilterString and tnIgnoreconfirm are passed in the same
                    // order they were captured, each unchanged.
                    mResult = ServiceFactory.CreateMainReportsClient().getSttClientSearch(tnAngleSelection, tcFilterString, tnIgnoreconfirm);
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (Client.getSttClientSearchCompleted != null)
                        Client.getSttClientSearchCompleted(Client, new getSttClientSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state getCourierMasterSearchAsync captures; Invoke runs the call on the worker and raises getCourierMasterSearchCompleted on the UI thread.
        private sealed class CourierMasterSearchCall {
            public string tcFilterString;
            public string tcOptionType;
            public object userState;
            public MainReportsServiceClient Client;

            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Passes the two strings in the order getCourierMasterSearchAsync stored them,
                    // with no swap or check.
                    mResult = ServiceFactory.CreateMainReportsClient().getCourierMasterSearch(tcFilterString, tcOptionType);
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // If nobody has subscribed by the time the UI thread runs this, the search
                    // result and any error are discarded.
                    if (Client.getCourierMasterSearchCompleted != null)
                        Client.getCourierMasterSearchCompleted(Client, new getCourierMasterSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state getDebitCreditNoteDetailsAsync captures; Invoke runs the call on the worker and raises getDebitCreditNoteDetailsCompleted on the UI thread.
        private sealed class DebitCreditNoteDetailsCall {
            public string tcOpType;
            public string tcMainstring;
            public object userState;
            public MainReportsServiceClient Client;

            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A new client is created per call. tcOpType goes first, matching the
                    // parameter order of getDebitCreditNoteDetailsAsync.
                    mResult = ServiceFactory.CreateMainReportsClient().getDebitCreditNoteDetails(tcOpType, tcMainstring);
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (Client.getDebitCreditNoteDetailsCompleted != null)
                        Client.getDebitCreditNoteDetailsCompleted(Client, new getDebitCreditNoteDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state getCashBankClientAsync captures; Invoke runs the call on the worker and raises getCashBankClientCompleted on the UI thread.
        private sealed class CashBankClientCall {
            public string tcMainstring;
            public object userState;
            public MainReportsServiceClient Client;

            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The single string is the only input, and a null or empty tcMainstring
                    // reaches getCashBankClient unchanged.
                    mResult = ServiceFactory.CreateMainReportsClient().getCashBankClient(tcMainstring);
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (Client.getCashBankClientCompleted != null)
                        Client.getCashBankClientCompleted(Client, new getCashBankClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state FinancedigitalclifilterAsync captures; Invoke runs the call on the worker and raises FinancedigitalclifilterCompleted on the UI thread.
        private sealed class FinancedigitalclifilterCall {
            public string tcClientFilter;
            public int tnSortorder;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnOnlyclients;
            public int tnAngleselection;
            public string tcClientnamefilter;
            public string tcDigitalprovider;
            public int tnMergeclientmargin;
            public int tnPrintacctwithouttran;
            public int tnIgnoreinactiveclient;
            public string tcFileLocation;
            public object userState;
            public MainReportsServiceClient Client;

            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // All twelve captured values are passed in the order they are declared, with
                    // tcFileLocation last.
                    mResult = ServiceFactory.CreateMainReportsClient().Financedigitalclifilter(tcClientFilter, tnSortorder, tdStartdate, tdEnddate, tnOnlyclients, tnAngleselection, tcClientnamefilter, tcDigitalprovider, tnMergeclientmargin, tnPrintacctwithouttran, tnIgnoreinactiveclient, tcFileLocation);
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Dispatched the same way as the other calls. The result array holds only the zip
                // result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (Client.FinancedigitalclifilterCompleted != null)
                        Client.FinancedigitalclifilterCompleted(Client, new FinancedigitalclifilterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state GetFinanceDematConfDetailsAsync captures; Invoke runs the call on the worker and raises GetFinanceDematConfDetailsCompleted on the UI thread.
        private sealed class FinanceDematConfDetailsCall {
            public object userState;
            public MainReportsServiceClient Client;

            public void Invoke() {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The operation takes no arguments, so the only per-request data is userState,
                    // which goes straight into the event args.
                    mResult = ServiceFactory.CreateMainReportsClient().GetFinanceDematConfDetails();
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Tests GetFinanceDematConfDetailsCompleted, spelled with a capital G and
                    // separate from the get-prefixed events, before raising it.
                    if (Client.GetFinanceDematConfDetailsCompleted != null)
                        Client.GetFinanceDematConfDetailsCompleted(Client, new GetFinanceDematConfDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

    }
}
