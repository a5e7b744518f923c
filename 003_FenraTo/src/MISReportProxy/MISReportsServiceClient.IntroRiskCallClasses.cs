/*
 * Runs MIS report requests off the caller's path and reports each result back through the client's
 * completion events. Each nested Call class holds the arguments of one request together with
 * Client and userState. Its Execute calls a BLL class in process when Client.TwoTier is set, and
 * otherwise calls the matching operation on a fresh proxy from ServiceFactory. Execute catches any
 * exception and then queues Outcome.RaiseCompleted on the Dispatcher of Application.Current, so
 * the Completed event is raised on that dispatcher's thread with the clsZipFile result, the error
 * and any extra out values. Fields must be filled before Execute runs, and two of the calls also
 * write role button lists back onto the shared client.
 */
namespace FenraTo.MISReportProxy {
    using System; 

    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {

        /// <summary>
        /// Carries one broker breakup request: a firm filter, a start and end date, branch and
        /// product filters, and six double values. Both paths receive them in that same order.
        /// </summary>
        private sealed class IntrobreakupbrokmthCall {
            /// <summary>
            /// The owning client. Execute reads its TwoTier and CurrentUserObj, and RaiseCompleted
            /// raises its IntrobreakupbrokmthCompleted event, so it must be set before Execute
            /// runs.
            /// </summary>
            public MISReportsServiceClient Client;
            public string tcFirmfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcBranchFilter;
            public string tcProductFilter;
            public double tnFirstbrok;
            public double tnSecondbrok;
            public double tnThirdbrok;
            public double tnFourthbrok;
            public double tnFifthbrok;
            public double tnSixthbrok;
            /// <summary>
            /// Opaque caller value that is never read here. It is only handed to the completion
            /// args so that a handler can tell which request finished.
            /// </summary>
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                // Each Execute builds a new Outcome, so results of overlapping requests never
                // share storage. The explicit nulls mean a call that throws before assigning
                // reports a null result together with the exception.
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    // TwoTier is read per request, so changing it on the client affects only
                    // requests executed afterwards.
                    if (Client.TwoTier) {
                        // In-process path. A new BLL object is built for every request from the
                        // client's current user object, so a change of user is picked up by the
                        // next request.
                        outcome.mResult = new BLL.BLLIntroducerMISRpt(Client.CurrentUserObj).Introbreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                    else {
                        // Remote path. A new proxy is created for each request and used for this
                        // one call.
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.Introbreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                }
                catch (System.Exception ex) {
                    // A failure from either path is kept here instead of escaping Execute,
                    // including one thrown while building the BLL object or the proxy. The
                    // completion is therefore still raised.
                    outcome._Exception = ex;
                }
                // This line is outside the try, so it needs Application.Current to be non-null.
                // BeginInvoke only queues RaiseCompleted and returns, so Execute does not wait for
                // the handlers.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            /// <summary>
            /// Snapshot of one finished request, handed to the dispatcher so the event is raised
            /// with values that later requests cannot overwrite.
            /// </summary>
            internal sealed class Outcome {
                /// <summary>
                /// Back reference through which RaiseCompleted reaches the client, its event and
                /// the caller's userState.
                /// </summary>
                public IntrobreakupbrokmthCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Stays null when the call throws before returning. Every Outcome in this file
                /// types its result as Model.clsZipFile.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    // With no handler attached, the result and any caught exception are dropped
                    // without notice.
                    if ((Call.Client.IntrobreakupbrokmthCompleted != null)) {
                        // The args receive the result as element 0 of the results array, the
                        // caught exception or null, a cancelled flag that is always false here,
                        // and the caller's userState.
                        Call.Client.IntrobreakupbrokmthCompleted.Invoke(Call.Client, new IntrobreakupbrokmthCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Holds every option of one valteto scheduler request: several dates, file name and path
        /// strings, the firm number and financial year, and a long run of int flags and double
        /// values.
        /// </summary>
        private sealed class GetValtetoSchedulerCall {
            public MISReportsServiceClient Client;
            public string tcDatacriteria;
            public string tcFirmfilter;
            public System.DateTime tdPoadate;
            public string tcStockfile;
            public string tcPoafile;
            public string tcFilepath;
            public string tcFirmnumber;
            public string tcFinancialyear;
            public string tcExportdatafor;
            /// <summary>
            /// tnPoaSeperateFile and tnPoaseperatefile are separate fields that differ only in
            /// letter case, and each is passed at its own position.
            /// </summary>
            public int tnPoaSeperateFile;
            public int tnTodelben;
            public int tnPoaseperatefile;
            public int tnIgnoresales;
            public int tnVarmargin;
            public double tnCreditforsalehaircut;
            public string tcVersioncontrol;
            public int tnBranchsort;
            public int tnEntirestock;
            public int tnExternalpoa;
            public int tnDeducttodayqty;
            public int tnStocklogic;
            public int tnCfshaircut;
            public int tnNriclearstocks;
            public int tnIgnoreprovider;
            public int tnPersonalhaircut;
            public int tnIncludemarginstock;
            public int tnIscollateral;
            public int tnProductenabled;
            public int tnCostaverageprice;
            public int tnIgnoreSebimtfmarginstock;
            public int tnStockbifurcation;
            public int tnGlobalaverageprice;
            public int tnPortfolioprice;
            public int tnPoabankseperatefile;
            public double tnPoabankhaircut;
            public int tnClearstocksfornonpoa;
            public int tnAboveage;
            public int tnVaratcfhaircut;
            public int tnPledgeinvocation;
            public string tcExchangeoperation;
            public System.DateTime tdTransactiondate;
            public int tnIgnoreofferforbuy;
            public System.DateTime tdTranminusdate;
            public int tnPledgenosell;
            public int tnIncludenonpoa;
            public int tnIgnorecusastocks;
            public double tnSarsforsalehaircut;
            public System.DateTime tdEndTransactiondate;
            public int tnIncludenonpoafreestocks;
            public int tnIgnoreSebimtf;
            public int tnOnlybencusaccount;
            public int tnFastmethod;
            /// <summary>
            /// Returned unchanged in the completion args, as with every Call class here.
            /// </summary>
            public object userState;

            /// <summary>
            /// Runs on a worker. It reports completion through getValtetoSchedulerCompleted on the
            /// screen thread, with the result or the caught exception.
            /// </summary>
            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    // The two calls below are positional, so nothing but position ties a field to
                    // its parameter. A field that is added or moved must go to the matching
                    // position in each call.
                    if (Client.TwoTier) {
                        outcome.mResult = new BLL.BLLValtetoScheduler(Client.CurrentUserObj).getValtetoScheduler(tcDatacriteria, tcFirmfilter, tdPoadate, tcStockfile, tcPoafile, tcFilepath, tcFirmnumber, tcFinancialyear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnNriclearstocks, 0, tnIgnoreprovider, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tcExchangeoperation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnIgnoreSebimtf, tnOnlybencusaccount, tnFastmethod);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.getValtetoScheduler(tcDatacriteria, tcFirmfilter, tdPoadate, tcStockfile, tcPoafile, tcFilepath, tcFirmnumber, tcFinancialyear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnNriclearstocks, tnIgnoreprovider, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnProductenabled, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tcExchangeoperation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnIgnoreSebimtf, tnOnlybencusaccount, tnFastmethod);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                // Queued after the catch so that success and failure reach the handler by the same
                // route.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            /// <summary>
            /// Same shape as the other Outcome classes: the owning request, the caught exception
            /// and the zip result.
            /// </summary>
            internal sealed class Outcome {
                public GetValtetoSchedulerCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                /// <summary>
                /// Raises getValtetoSchedulerCompleted only if a handler is attached. The zip
                /// result is at index 0 of the args.
                /// </summary>
                public void RaiseCompleted() {
                    if ((Call.Client.getValtetoSchedulerCompleted != null)) {
                        Call.Client.getValtetoSchedulerCompleted.Invoke(Call.Client, new getValtetoSchedulerCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries one outsource static request: a firm number, a from and to date, an int
        /// commodity value and an import client list string.
        /// </summary>
        private sealed class OutSourceStaticCall {
            public MISReportsServiceClient Client;
            public string tcfirmnumber;
            public System.DateTime tdFromdate;
            public System.DateTime tdTodate;
            public int tncommodity;
            public string tcImportClientList;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process this is BLLOutSourceStatic.getOutSourceStatic, while the
                        // remote operation is named OutSourceStatic. Both take the five fields in
                        // the same order.
                        outcome.mResult = new BLL.BLLOutSourceStatic(Client.CurrentUserObj).getOutSourceStatic(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.OutSourceStatic(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            /// <summary>
            /// Outcome for OutSourceStaticCall; RaiseCompleted raises OutSourceStaticCompleted with
            /// the zip at index 0.
            /// </summary>
            internal sealed class Outcome {
                public OutSourceStaticCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.OutSourceStaticCompleted != null)) {
                        Call.Client.OutSourceStaticCompleted.Invoke(Call.Client, new OutSourceStaticCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries no request arguments, only the client and userState, because the firm list
        /// operation takes no parameters.
        /// </summary>
        private sealed class GetFirmListCall {
            public MISReportsServiceClient Client;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The two paths reach the firm list under different names: GetFirm on
                        // BLLOutSourceStatic here, and GetFirmList on the proxy below.
                        outcome.mResult = new BLL.BLLOutSourceStatic(Client.CurrentUserObj).GetFirm();
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.GetFirmList();
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetFirmListCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.GetFirmListCompleted != null)) {
                        Call.Client.GetFirmListCompleted.Invoke(Call.Client, new GetFirmListCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries a firm number and a from date for the GetTransactionlessdate request.
        /// </summary>
        private sealed class GetTransactionlessdateCall {
            public MISReportsServiceClient Client;
            public string tcfirmnumber;
            public System.DateTime tdfromdate;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process the request goes to BLLOutSourceStatic.GetDate, and the
                        // remote operation is GetTransactionlessdate. The result still arrives as
                        // a clsZipFile, like every other call in this file.
                        outcome.mResult = new BLL.BLLOutSourceStatic(Client.CurrentUserObj).GetDate(tcfirmnumber, tdfromdate);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.GetTransactionlessdate(tcfirmnumber, tdfromdate);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetTransactionlessdateCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.GetTransactionlessdateCompleted != null)) {
                        Call.Client.GetTransactionlessdateCompleted.Invoke(Call.Client, new GetTransactionlessdateCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries one OutSourceStaticSummary request: a firm number, two dates, a file format
        /// string and an int commodity value.
        /// </summary>
        private sealed class OutSourceStaticSummaryCall {
            public MISReportsServiceClient Client;
            public string tcfirmnumber;
            public System.DateTime tdFromdate;
            public System.DateTime tdLessdate;
            public string tcFileformat;
            public int tnCommodity;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The in-process class here is BllOutSourceStaticSummary, which is a
                        // different class from the BLLOutSourceStatic used by the neighbouring
                        // calls.
                        outcome.mResult = new BLL.BllOutSourceStaticSummary(Client.CurrentUserObj).getOutSourceStaticSummary(tcfirmnumber, tdFromdate, tdLessdate, tcFileformat, tnCommodity);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.OutSourceStaticSummary(tcfirmnumber, tdFromdate, tdLessdate, tcFileformat, tnCommodity);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public OutSourceStaticSummaryCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.OutSourceStaticSummaryCompleted != null)) {
                        Call.Client.OutSourceStaticSummaryCompleted.Invoke(Call.Client, new OutSourceStaticSummaryCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Extends the OutSourceStaticCall arguments with tnBounceContract and FileFormat, which
        /// both paths take last and in that order.
        /// </summary>
        private sealed class OutSourceStaticnewformatCall {
            public MISReportsServiceClient Client;
            public string tcfirmnumber;
            public System.DateTime tdFromdate;
            public System.DateTime tdTodate;
            public int tncommodity;
            public string tcImportClientList;
            public int tnBounceContract;
            public string FileFormat;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process this maps to getOutsourcefilewithnewformat and remotely to
                        // OutSourceStaticnewformat, with the same argument order on both.
                        outcome.mResult = new BLL.BLLOutSourceStatic(Client.CurrentUserObj).getOutsourcefilewithnewformat(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList, tnBounceContract, FileFormat);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.OutSourceStaticnewformat(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList, tnBounceContract, FileFormat);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public OutSourceStaticnewformatCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.OutSourceStaticnewformatCompleted != null)) {
                        Call.Client.OutSourceStaticnewformatCompleted.Invoke(Call.Client, new OutSourceStaticnewformatCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries a firm filter and an int tnEntireFirm value for the duplicate mobile report.
        /// </summary>
        private sealed class DuplicateMobileDetailsCall {
            public MISReportsServiceClient Client;
            public string tcFirmfilter;
            public int tnEntireFirm;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Both duplicate reports use BLLDuplicateEntryReports in process. This one
                        // calls DuplicateMobile, and the remote operation is
                        // DuplicateMobileDetails.
                        outcome.mResult = new BLL.BLLDuplicateEntryReports(Client.CurrentUserObj).DuplicateMobile(tcFirmfilter, tnEntireFirm);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.DuplicateMobileDetails(tcFirmfilter, tnEntireFirm);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public DuplicateMobileDetailsCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.DuplicateMobileDetailsCompleted != null)) {
                        Call.Client.DuplicateMobileDetailsCompleted.Invoke(Call.Client, new DuplicateMobileDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Has the same fields as DuplicateMobileDetailsCall. Only the BLL method, the remote
        /// operation and the raised event differ.
        /// </summary>
        private sealed class DuplicateEmailDetailsCall {
            public MISReportsServiceClient Client;
            public string tcFirmfilter;
            public int tnEntireFirm;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process the method is DuplicateEmail, remotely DuplicateEmailDetails,
                        // with the same two arguments in the same order.
                        outcome.mResult = new BLL.BLLDuplicateEntryReports(Client.CurrentUserObj).DuplicateEmail(tcFirmfilter, tnEntireFirm);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.DuplicateEmailDetails(tcFirmfilter, tnEntireFirm);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public DuplicateEmailDetailsCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.DuplicateEmailDetailsCompleted != null)) {
                        Call.Client.DuplicateEmailDetailsCompleted.Invoke(Call.Client, new DuplicateEmailDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no arguments, so the request is defined entirely by the client and its current
        /// user object.
        /// </summary>
        private sealed class FirmDetailsCall {
            public MISReportsServiceClient Client;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The in-process method is getMasterDetails on BLLDuplicateEntryReports,
                        // while the remote operation is FirmDetails.
                        outcome.mResult = new BLL.BLLDuplicateEntryReports(Client.CurrentUserObj).getMasterDetails();
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.FirmDetails();
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public FirmDetailsCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.FirmDetailsCompleted != null)) {
                        Call.Client.FirmDetailsCompleted.Invoke(Call.Client, new FirmDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries a start and end date for the HRRT report, which both paths take in that order.
        /// </summary>
        private sealed class GetHRRTReportCall {
            public MISReportsServiceClient Client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // This also uses BLLDuplicateEntryReports in process, and both paths call
                        // an operation named getHRRTReport.
                        outcome.mResult = new BLL.BLLDuplicateEntryReports(Client.CurrentUserObj).getHRRTReport(tdStartdate, tdEnddate);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.getHRRTReport(tdStartdate, tdEnddate);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetHRRTReportCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    // The event raised here is getHRRTReportCompleted, with a lower-case first
                    // letter, and handlers must be attached under that name.
                    if ((Call.Client.getHRRTReportCompleted != null)) {
                        Call.Client.getHRRTReportCompleted.Invoke(Call.Client, new getHRRTReportCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Besides the zip result, this call returns a role button list. It reports the list in the
        /// event and also writes it onto the shared client.
        /// </summary>
        private sealed class SpanIntCalFillDetailsCall {
            public MISReportsServiceClient Client;
            public string tcOptionType;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The ref argument is a local copy of the client's field, so this call's
                        // role buttons are kept on the Outcome and then stored on the client.
                        var roleButtonArrey = Client.RoleButtonArrey;
                        // The BLL may change or replace the local copy through ref, and its new
                        // value is read on the next two lines.
                        outcome.mResult = new BLL.bllSpanInterestCalculation(Client.CurrentUserObj).SpanIntCalFillDetails(tcOptionType, ref roleButtonArrey);
                        // Copying into a new List keeps the event's list separate from the value
                        // stored on the client. If the BLL leaves the local null, the List
                        // constructor throws ArgumentNullException. The catch then records it
                        // after mResult has already been set, and Client.RoleButtonArrey is not
                        // updated.
                        outcome.RoleButton = new System.Collections.Generic.List<string>(roleButtonArrey);
                        // The client field is written from the thread running Execute before the
                        // completion is queued, so other code can see it before the handler runs.
                        Client.RoleButtonArrey = roleButtonArrey;
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        System.Collections.Generic.List<string> roleButton;
                        // The remote operation returns the role buttons as an out list, instead of
                        // through a ref copy of the client's field.
                        outcome.mResult = serviceClient.SpanIntCalFillDetails(tcOptionType, out roleButton);
                        outcome.RoleButton = roleButton;
                        // Here the Outcome and Client.RoleButton hold the same List instance, so a
                        // change made through one is visible through the other. The in-process
                        // path writes Client.RoleButtonArrey instead.
                        Client.RoleButton = roleButton;
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public SpanIntCalFillDetailsCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Stays null if an exception is thrown before it is assigned, and the event then
                /// carries null in that slot.
                /// </summary>
                public System.Collections.Generic.List<string> RoleButton;

                /// <summary>
                /// RoleButton is the value this call produced, kept on the Outcome, so another
                /// call that finishes in between cannot change the value reported here.
                /// </summary>
                public void RaiseCompleted() {
                    if ((Call.Client.SpanIntCalFillDetailsCompleted != null)) {
                        // The results array holds the zip at index 0 and RoleButton at index 1.
                        Call.Client.SpanIntCalFillDetailsCompleted.Invoke(Call.Client, new SpanIntCalFillDetailsCompletedEventArgs(new object[] { mResult, RoleButton }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries an arbitrage interest request: a credit interest int, an interest date range,
        /// several int flags, an exchange code, and firm and client filters.
        /// </summary>
        private sealed class ArbitrageinterestCall {
            public MISReportsServiceClient Client;
            public int tnCreditInterest;
            public System.DateTime tdIntstartdate;
            public System.DateTime tdIntenddate;
            public int tnExcludefo;
            public int tnSetoff;
            public string tcExchangecode;
            public int tnIncludemargin;
            public string tcFirmFilter;
            public string tcClientfilter;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // The file name starts empty, so a request that fails before anything writes it
                // reports an empty string rather than null.
                outcome.CsvFileName = string.Empty;
                try {
                    if (Client.TwoTier) {
                        // The BLL receives the Outcome's CsvFileName field by ref as its last
                        // argument and may write the produced name into it directly.
                        outcome.mResult = new BLL.bllArbitrageInterest(Client.CurrentUserObj).Arbitrageinterest(tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tcFirmFilter, tcClientfilter, ref outcome.CsvFileName);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The remote operation takes the file name as its first parameter, an out,
                        // ahead of the request fields. In the in-process call it comes last.
                        outcome.mResult = serviceClient.Arbitrageinterest(out outcome.CsvFileName, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tcFirmFilter, tcClientfilter);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                // Queued even when the request threw, with CsvFileName holding whatever was last
                // written to it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public ArbitrageinterestCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Written directly by the called method through ref or out, and reported as the
                /// second results element after the zip.
                /// </summary>
                public string CsvFileName;

                public void RaiseCompleted() {
                    if ((Call.Client.ArbitrageinterestCompleted != null)) {
                        Call.Client.ArbitrageinterestCompleted.Invoke(Call.Client, new ArbitrageinterestCompletedEventArgs(new object[] { mResult, CsvFileName }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries firm, branch and product filters, a start and end date, and an int
        /// tnInclstkprice value.
        /// </summary>
        private sealed class GetInstturnbrokerageCall {
            public MISReportsServiceClient Client;
            public string tcFirmfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcBranchFilter;
            public string tcProductFilter;
            public int tnInclstkprice;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // This request goes through bllArbitrageInterest in process, the same
                        // class ArbitrageinterestCall uses, and calls getInstturnbrokerage on both
                        // paths.
                        outcome.mResult = new BLL.bllArbitrageInterest(Client.CurrentUserObj).getInstturnbrokerage(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.getInstturnbrokerage(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetInstturnbrokerageCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.getInstturnbrokerageCompleted != null)) {
                        Call.Client.getInstturnbrokerageCompleted.Invoke(Call.Client, new getInstturnbrokerageCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries RecordNum, which may be null, and AllRecords. Both are passed through unchanged,
        /// and the called method decides what their combination means.
        /// </summary>
        private sealed class GetClientRiskTemplateCall {
            public MISReportsServiceClient Client;
            public System.Nullable<int> RecordNum;
            public bool AllRecords;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // count is reset to 0, so a failure before the call writes it reports 0 in the
                // event.
                outcome.count = 0;
                try {
                    if (Client.TwoTier) {
                        // The count is returned by ref into the Outcome, and the role buttons go
                        // into a local copy that is kept on the Outcome and stored on the client.
                        var roleButtonArrey = Client.RoleButtonArrey;
                        // count is passed by ref directly into the Outcome field, after RecordNum
                        // and AllRecords in this call.
                        outcome.mResult = new BLL.bllClientRiskTemplate(Client.CurrentUserObj).GetClientRiskTemplate(RecordNum, AllRecords, ref outcome.count, ref roleButtonArrey);
                        // As in SpanIntCalFillDetailsCall, a null local makes this copy throw. The
                        // throw is recorded as the exception after mResult and count were already
                        // set.
                        outcome.RoleButton = new System.Collections.Generic.List<string>(roleButtonArrey);
                        Client.RoleButtonArrey = roleButtonArrey;
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        System.Collections.Generic.List<string> roleButton;
                        // The remote operation orders its parameters differently: the out count
                        // first, then RecordNum and AllRecords, then the out role button list.
                        outcome.mResult = serviceClient.GetClientRiskTemplate(out outcome.count, RecordNum, AllRecords, out roleButton);
                        outcome.RoleButton = roleButton;
                        // The Outcome and the client share this List instance, just as they do in
                        // the remote path of SpanIntCalFillDetailsCall.
                        Client.RoleButton = roleButton;
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetClientRiskTemplateCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Written by the called method through ref or out. Because it is an int, it is
                /// boxed when placed in the results array.
                /// </summary>
                public int count;
                public System.Collections.Generic.List<string> RoleButton;

                public void RaiseCompleted() {
                    if ((Call.Client.GetClientRiskTemplateCompleted != null)) {
                        // Args are the zip, the count, then RoleButton. RoleButton is this call's
                        // own value kept on the Outcome, as in SpanIntCalFillDetailsCall.
                        Call.Client.GetClientRiskTemplateCompleted.Invoke(Call.Client, new GetClientRiskTemplateCompletedEventArgs(new object[] { mResult, count, RoleButton }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no arguments. GetMarginType has the same name in bllClientRiskTemplate and on the
        /// proxy.
        /// </summary>
        private sealed class GetMarginTypeCall {
            public MISReportsServiceClient Client;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // A new bllClientRiskTemplate is built per request, as in
                        // GetClientRiskTemplateCall and GetRiskIDCall.
                        outcome.mResult = new BLL.bllClientRiskTemplate(Client.CurrentUserObj).GetMarginType();
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.GetMarginType();
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetMarginTypeCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((Call.Client.GetMarginTypeCompleted != null)) {
                        Call.Client.GetMarginTypeCompleted.Invoke(Call.Client, new GetMarginTypeCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no arguments. Like GetMarginTypeCall, it uses bllClientRiskTemplate in process and
        /// an operation of the same name remotely.
        /// </summary>
        private sealed class GetRiskIDCall {
            public MISReportsServiceClient Client;
            public object userState;

            public void Execute() {
                MISReportsServiceClient serviceClient;
                Outcome outcome = new Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        outcome.mResult = new BLL.bllClientRiskTemplate(Client.CurrentUserObj).GetRiskID();
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        outcome.mResult = serviceClient.GetRiskID();
                    }
                }
                catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    (System.Delegate) new System.Action(outcome.RaiseCompleted), new object[0]);
            }

            internal sealed class Outcome {
                public GetRiskIDCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    // Raises GetRiskIDCompleted with the zip at index 0, or drops the outcome when
                    // no handler is attached.
                    if ((Call.Client.GetRiskIDCompleted != null)) {
                        Call.Client.GetRiskIDCompleted.Invoke(Call.Client, new GetRiskIDCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        private sealed partial class RiskTemplateActionCall {
            /// <summary>
            /// Holds the arguments of one risk template action: the owning client, a template ID, a
            /// code, a details string, a squareofftime string and a UserAction string.
            /// </summary>
            public MISReportsServiceClient Client;
            public int RiskTemplateID;
            public string Risktemplatecode;
            public string RiskTemplateDetails;
            public string squareofftime;
            public string UserAction;
            /// <summary>
            /// Opaque caller value, kept only so that it can be handed back with the completion.
            /// </summary>
            public object userState;
        }
    }
}
