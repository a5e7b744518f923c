/*
 * Carries out MIS report, layout, file and lookup requests for the client and hands each outcome
 * back through the client's matching Completed event. Most private classes hold one request's
 * arguments, the owning client and a userState. Their run method calls an in-process BLL object
 * when the client's TwoTier flag is set, or a newly created service channel otherwise. It stores
 * the result or the caught exception in a Completion object and queues that object's Raise on the
 * application dispatcher. Raise builds the event args and fires the event if it has subscribers.
 * The eny pair only raises SaveMailBodyCompleted.
 */
namespace FenraTo.MISReportProxy {
    using System;
    using System.Windows;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        private sealed partial class eny {
            /// <summary>
            /// Client whose SaveMailBodyCompleted event enz raises. enz reaches it only through its
            /// askw link, so this must be set before askx runs, or the event check throws
            /// NullReferenceException.
            /// </summary>
            public MISReportsServiceClient asku;
            /// <summary>
            /// Caller token returned untouched in the event args so a handler can match a
            /// completion to its request. It is read at raise time, not copied when the request
            /// starts.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Carries the outcome of one SaveMailBody request to the point where the event is
            /// fired. askx reads the result string, the exception and the outer holder's userState
            /// from here.
            /// </summary>
            internal sealed class enz {
                
                /// <summary>
                /// Back link to the outer holder. Both the client and the userState are found
                /// through it, so it must be set before askx is called.
                /// </summary>
                public FenraTo.MISReportProxy.MISReportsServiceClient.eny askw;
                
                /// <summary>
                /// Failure to report, or null on success. A handler that gets a non-null error here
                /// should not rely on the result value.
                /// </summary>
                public System.Exception _Exception;
                
                /// <summary>
                /// Result string, put into the event args as the only element of the result array.
                /// </summary>
                public string mResult;
                
                /// <summary>
                /// Fires SaveMailBodyCompleted with the client as sender, a one-element result
                /// array, the stored exception, a cancelled flag of false and the caller's
                /// userState. Cancellation can therefore never be reported through this path.
                /// </summary>
                public void askx() {
                    // The null test is how "no subscribers" is detected. In that case the outcome,
                    // including any exception, is silently dropped instead of calling a null
                    // delegate.
                    if ((this.askw.asku.SaveMailBodyCompleted != null)) {
                        this.askw.asku.SaveMailBodyCompleted(this.askw.asku, new SaveMailBodyCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.askw.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for InsertClientTransfer. Its fields are filled before askz runs, so askz
        /// needs no parameters and can be queued as a plain method.
        /// </summary>
        private sealed class eoa {
            
            /// <summary>
            /// Owning client, read for TwoTier, CurrentUserObj and InsertClientTransferCompleted.
            /// If it is null, askz fails inside its try block and Raise then throws on the
            /// dispatcher when it reads the event.
            /// </summary>
            public FenraTo.MISReportProxy.MISReportsServiceClient asky;
            
            /// <summary>
            /// fileName and the four fields after it are passed unchanged to whichever back end
            /// askz picks. Nothing here checks them for null or range.
            /// </summary>
            public string fileName;
            
            public string tcExchange;
            
            public string tcSettlement;
            
            /// <summary>
            /// A DateTime passed by value. Its Kind and time-of-day part reach the back end exactly
            /// as the caller set them.
            /// </summary>
            public System.DateTime tdTransactionDate;
            
            public int tnUniqueMenuID;
            
            /// <summary>
            /// Makes the transfer call synchronously on the current thread and records how it
            /// ended. It then posts Raise to the dispatcher so the Completed event fires there,
            /// both after success and after an exception.
            /// </summary>
            public void askz() {
                // A new Completion for each run keeps this call's result and exception apart from
                // other requests that are still pending.
                FenraTo.MISReportProxy.MISReportsServiceClient.eoa.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoa.Completion();
                c.owner = this;
                // Both outcome fields start as null. A throw leaves mResult null and sets
                // _Exception. A normal return sets mResult, possibly to null, and leaves
                // _Exception null.
                c._Exception = null;
                c.mResult = null;
                try {
                    // TwoTier chooses between running the BLL code in this process with the
                    // current user object and calling the service through a channel.
                    if (this.asky.TwoTier) {
                        // The BLL method takes one more leading string than the channel operation,
                        // and an empty string is passed for it. The other five arguments keep the
                        // same order in both branches.
                        c.mResult = new BLL.BLLClientLedger(asky.CurrentUserObj).InsertClientTransfer("", fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
                    }
                    else {
                        // A new channel is created for every request, so nothing is shared between
                        // calls through this variable.
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        // The channel's return value becomes the result exactly as it arrives.
                        // This code does not check it for null or empty.
                        c.mResult = channel.InsertClientTransfer(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
                    }
                }
                catch (System.Exception e) {
                    // Exceptions from either branch, including one from creating the channel, are
                    // stored rather than rethrown. The caller sees them only through the event
                    // args.
                    c._Exception = e;
                }
                // BeginInvoke queues Raise and returns at once, so the event fires later in
                // dispatcher order. This line itself needs Application.Current to be non-null,
                // because it runs outside the try block.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            /// <summary>
            /// Handed back to the caller in the event args. Because Completion keeps a reference to
            /// this holder, the value read is the one present when Raise runs.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Result carrier that is queued on the dispatcher. Raise turns its stored outcome into
            /// InsertClientTransferCompletedEventArgs.
            /// </summary>
            internal sealed class Completion {
                
                /// <summary>
                /// Holder of the client and userState. It is set by askz before the Completion is
                /// queued.
                /// </summary>
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoa owner;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                /// <summary>
                /// Puts mResult into a one-element object array and passes it, the exception, false
                /// for cancelled and userState to the event args constructor.
                /// </summary>
                public void Raise() {
                    // Without subscribers the request ends here with no visible outcome, even if
                    // it failed.
                    if ((this.owner.asky.InsertClientTransferCompleted != null)) {
                        this.owner.asky.InsertClientTransferCompleted(this.owner.asky, new InsertClientTransferCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for Fambrokmth: firm, date range, branch and product filters, and six
        /// double values. The result arrives as a Model.clsZipFile.
        /// </summary>
        private sealed class eoc {
            
            /// <summary>
            /// Owning client. asld and Completion.Raise both go through this reference, so it must
            /// stay non-null for the life of the request.
            /// </summary>
            public FenraTo.MISReportProxy.MISReportsServiceClient aslc;
            
            public string tcFirmfilter;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcBranchFilter;
            
            public string tcProductFilter;
            
            /// <summary>
            /// The six double values become the six trailing arguments to both back ends in
            /// declaration order. Because they are not checked or sorted here, swapping two fields
            /// changes the request.
            /// </summary>
            public double tnFirstbrok;
            
            public double tnSecondbrok;
            
            public double tnThirdbrok;
            
            public double tnFourthbrok;
            
            public double tnFifthbrok;
            
            public double tnSixthbrok;
            
            /// <summary>
            /// Same sequence as the other runners: prepare a Completion, choose the back end by
            /// TwoTier, record the result or the exception, then post Raise to the dispatcher.
            /// </summary>
            public void asld() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eoc.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoc.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // Both branches call an operation named Fambrokmth with the same eleven
                    // arguments. The flag changes only where the work runs.
                    if (aslc.TwoTier) {
                        c.mResult = new BLL.BLLFranchiseeMISRpt(aslc.CurrentUserObj).Fambrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                    else {
                        // One channel for each call, created from the shared factory.
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Fambrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                }
                catch (System.Exception e) {
                    // The caught exception becomes the only signal of failure. mResult stays null
                    // because the assignment never completed.
                    c._Exception = e;
                }
                // Posted even after a failure, so subscribers hear about errors as well as
                // results.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            /// <summary>
            /// Read later by Raise through the owner link, not captured when asld starts.
            /// </summary>
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoc owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Report payload passed on without inspection. A null from the back end reaches
                /// handlers as a null result with no error.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Builds FambrokmthCompletedEventArgs from the stored outcome and fires
                /// FambrokmthCompleted on the owning client.
                /// </summary>
                public void Raise() {
                    // The subscriber check decides whether anything is raised at all.
                    if ((this.owner.aslc.FambrokmthCompleted != null)) {
                        this.owner.aslc.FambrokmthCompleted(this.owner.aslc, new FambrokmthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for Robrokmth, which takes the shared firm, date, branch and product
        /// filters plus one integer.
        /// </summary>
        private sealed class eoe {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient aslg;
            
            public string tcFirmfilter;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcBranchFilter;
            
            public string tcProductFilter;
            
            /// <summary>
            /// Integer passed through to both back ends unchanged. This code gives it no meaning
            /// and applies no range.
            /// </summary>
            public int tnInclstkprice;
            
            /// <summary>
            /// Runs Robrokmth through the BLL report object or a service channel, then hands the
            /// outcome to the dispatcher.
            /// </summary>
            public void aslh() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eoe.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoe.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // TwoTier true keeps the call in process, using the client's CurrentUserObj to
                    // construct the BLL object.
                    if (aslg.TwoTier) {
                        c.mResult = new BLL.BLLFranchiseeMISRpt(aslg.CurrentUserObj).Robrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        // The service path gets the same six arguments in the same order as the
                        // BLL path.
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Robrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception e) {
                    // Stored so the exception reaches RobrokmthCompleted handlers instead of
                    // ending the run.
                    c._Exception = e;
                }
                // Raise runs on the dispatcher thread, where handlers can safely use
                // dispatcher-bound objects.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            /// <summary>
            /// Caller's correlation token, read when Raise builds the event args.
            /// </summary>
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoe owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Zip file result. It is null whenever the call threw.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Fires RobrokmthCompleted with this request's outcome and userState if there are
                /// subscribers.
                /// </summary>
                public void Raise() {
                    if ((this.owner.aslg.RobrokmthCompleted != null)) {
                        this.owner.aslg.RobrokmthCompleted(this.owner.aslg, new RobrokmthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for the MIS master-details lookup. It needs no arguments, so it holds
        /// only the client and userState.
        /// </summary>
        private sealed class eog {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient aslk;
            
            /// <summary>
            /// Fetches the master details through the BLL or a channel and posts the outcome for
            /// raising on the dispatcher.
            /// </summary>
            public void asll() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eog.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eog.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The back ends use different method names, getMasterDetails on the BLL report
                    // class and getMisMasterDetails on the channel. Both results fill the same
                    // clsZipFile field.
                    if (aslk.TwoTier) {
                        c.mResult = new BLL.BLLFranchiseeMISRpt(aslk.CurrentUserObj).getMasterDetails();
                    }
                    else {
                        // Created per call; nothing else in this holder keeps the channel.
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.getMisMasterDetails();
                    }
                }
                catch (System.Exception e) {
                    // Failure is recorded for the event rather than thrown to the code that
                    // started the run.
                    c._Exception = e;
                }
                // Queued even when _Exception is set, so handlers learn about errors too.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            /// <summary>
            /// Returned unchanged to the handler as the args' user state.
            /// </summary>
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eog owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Master-details payload, or null after a failure or a null return.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises getMisMasterDetailsCompleted with the stored outcome; with no subscriber
                /// nothing happens.
                /// </summary>
                public void Raise() {
                    if ((this.owner.aslk.getMisMasterDetailsCompleted != null)) {
                        this.owner.aslk.getMisMasterDetailsCompleted(this.owner.aslk, new getMisMasterDetailsCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for fetching a layout grid identified by reportCode, reportName and
        /// cSoftwaretype.
        /// </summary>
        private sealed class eoi {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient aslo;
            
            /// <summary>
            /// The three identifying strings go in the same order to both back ends, with no
            /// defaults applied here.
            /// </summary>
            public string reportCode;
            
            public string reportName;
            
            public string cSoftwaretype;
            
            /// <summary>
            /// Gets the layout through the BLL layout library or the service, then posts the
            /// outcome to the dispatcher.
            /// </summary>
            public void aslp() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eoi.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoi.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // In process, the layout library's ExecuteGetLayout serves the request. Over
                    // the service, GetLayoutGrid does. Both return the same result type.
                    if (aslo.TwoTier) {
                        c.mResult = new BLL.bllLDClassLibrary(aslo.CurrentUserObj).ExecuteGetLayout(reportCode, reportName, cSoftwaretype);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.GetLayoutGrid(reportCode, reportName, cSoftwaretype);
                    }
                }
                catch (System.Exception e) {
                    // Any failure, including a bad report code reported by the back end as an
                    // exception, ends up here.
                    c._Exception = e;
                }
                // The Completion stays alive through the queued delegate until Raise has run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoi owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Layout payload as a clsZipFile. It is null if the call failed.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises GetLayoutGridCompleted for the owning client with the one-element result
                /// array.
                /// </summary>
                public void Raise() {
                    if ((this.owner.aslo.GetLayoutGridCompleted != null)) {
                        this.owner.aslo.GetLayoutGridCompleted(this.owner.aslo, new GetLayoutGridCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for fetching a layout as a raw stream, keyed by the same three strings as
        /// the grid fetch.
        /// </summary>
        private sealed class eok {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asls;
            
            public string reportCode;
            
            public string reportName;
            
            public string cSoftwaretype;
            
            /// <summary>
            /// Gets the layout bytes through the BLL library or a channel and hands them to the
            /// dispatcher for raising.
            /// </summary>
            public void aslt() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eok.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eok.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    if (asls.TwoTier) {
                        // The BLL method is GetLayoutStream, while the channel operation is
                        // GetLayoutStreamGrid. Both return a byte array.
                        c.mResult = new BLL.bllLDClassLibrary(asls.CurrentUserObj).GetLayoutStream(reportCode, reportName, cSoftwaretype);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.GetLayoutStreamGrid(reportCode, reportName, cSoftwaretype);
                    }
                }
                catch (System.Exception e) {
                    // On a throw no partial byte array is kept, because mResult is assigned only
                    // after the call returns.
                    c._Exception = e;
                }
                // The byte array is handed over by reference to the event args on the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eok owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Raw layout bytes rather than a clsZipFile. Null and an empty array are both
                /// passed on as they are.
                /// </summary>
                public byte[] mResult;
                
                /// <summary>
                /// Raises GetLayoutStreamGridCompleted with the byte result, the exception and
                /// userState.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asls.GetLayoutStreamGridCompleted != null)) {
                        this.owner.asls.GetLayoutStreamGridCompleted(this.owner.asls, new GetLayoutStreamGridCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for saving a layout grid under fileName. The result is a string.
        /// </summary>
        private sealed class eom {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient aslw;
            
            /// <summary>
            /// Used as given by both back ends. No path or extension handling happens here.
            /// </summary>
            public string fileName;
            
            /// <summary>
            /// Saves the layout through the BLL library or the service and posts the string outcome
            /// for raising.
            /// </summary>
            public void aslx() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eom.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eom.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    if (aslw.TwoTier) {
                        // The BLL method SaveLaoyoutGrid and the channel's SaveLayoutGrid both
                        // take just the file name.
                        c.mResult = new BLL.bllLDClassLibrary(aslw.CurrentUserObj).SaveLaoyoutGrid(fileName);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.SaveLayoutGrid(fileName);
                    }
                }
                catch (System.Exception e) {
                    // Save failures come back only through SaveLayoutGridCompleted, so a caller
                    // that is not subscribed never sees them.
                    c._Exception = e;
                }
                // Posting keeps the event on the dispatcher, matching the other requests in this
                // client.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eom owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String returned by the save call. It is null after a failure.
                /// </summary>
                public string mResult;
                
                /// <summary>
                /// Fires SaveLayoutGridCompleted with the outcome and the caller's token.
                /// </summary>
                public void Raise() {
                    if ((this.owner.aslw.SaveLayoutGridCompleted != null)) {
                        this.owner.aslw.SaveLayoutGridCompleted(this.owner.aslw, new SaveLayoutGridCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for deleting a layout by fileName. The string result is passed back
        /// unchanged.
        /// </summary>
        private sealed class eoo {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asma;
            
            public string fileName;
            
            /// <summary>
            /// Deletes through the BLL library or a channel, then posts the outcome to the
            /// dispatcher.
            /// </summary>
            public void asmb() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eoo.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoo.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    if (asma.TwoTier) {
                        // DeleteLayout in the BLL and DeleteLayoutGrid on the channel receive the
                        // same file name.
                        c.mResult = new BLL.bllLDClassLibrary(asma.CurrentUserObj).DeleteLayout(fileName);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.DeleteLayoutGrid(fileName);
                    }
                }
                catch (System.Exception e) {
                    // A failed delete is reported only as an exception in the event args. No retry
                    // is made.
                    c._Exception = e;
                }
                // Raise is queued whether or not the delete succeeded.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoo owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Whatever string the delete call returned, or null after a failure.
                /// </summary>
                public string mResult;
                
                /// <summary>
                /// Raises DeleteLayoutGridCompleted for this request.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asma.DeleteLayoutGridCompleted != null)) {
                        this.owner.asma.DeleteLayoutGridCompleted(this.owner.asma, new DeleteLayoutGridCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for the CTCL terminal brokerage report: shared filters plus an integer,
        /// with a clsZipFile result.
        /// </summary>
        private sealed class eoq {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asme;
            
            public string tcFirmfilter;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcBranchFilter;
            
            public string tcProductFilter;
            
            public int tnInclstkprice;
            
            /// <summary>
            /// Runs the CTCL report through the BLL terminal-brokerage class or the service, then
            /// queues Raise.
            /// </summary>
            public void asmf() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eoq.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoq.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The BLL side calls getCtclMaster and the service side CTCLTerminalBrok, with
                    // the same six arguments in the same order.
                    if (asme.TwoTier) {
                        c.mResult = new BLL.BLLCTCLTerminalBrok(asme.CurrentUserObj).getCtclMaster(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.CTCLTerminalBrok(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception e) {
                    // Stored for CTCLTerminalBrokCompleted handlers; the runner does not rethrow
                    // it.
                    c._Exception = e;
                }
                // Posts completion handling to the dispatcher for this request.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoq owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Report payload, or null after failure.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Fires CTCLTerminalBrokCompleted with the result array, exception and userState.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asme.CTCLTerminalBrokCompleted != null)) {
                        this.owner.asme.CTCLTerminalBrokCompleted(this.owner.asme, new CTCLTerminalBrokCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for the CTCL master-details lookup, which is filtered by product and
        /// branch firm strings.
        /// </summary>
        private sealed class eos {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asmi;
            
            public string lcProductFirmFilter;
            
            public string lcBranchFirmFilter;
            
            /// <summary>
            /// Loads the filtered master details through the BLL or a channel and hands the outcome
            /// to the dispatcher.
            /// </summary>
            public void asmj() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eos.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eos.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    if (asmi.TwoTier) {
                        // This getMasterDetails lives on BLLCTCLTerminalBrok and takes two
                        // filters. It is a different method from the argument-free one on
                        // BLLFranchiseeMISRpt used earlier.
                        c.mResult = new BLL.BLLCTCLTerminalBrok(asmi.CurrentUserObj).getMasterDetails(lcProductFirmFilter, lcBranchFirmFilter);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        // The channel operation getCTCLMasterDetails takes the same two filters in
                        // the same order.
                        c.mResult = channel.getCTCLMasterDetails(lcProductFirmFilter, lcBranchFirmFilter);
                    }
                }
                catch (System.Exception e) {
                    // Exception recorded and later handed to getCTCLMasterDetailsCompleted
                    // handlers.
                    c._Exception = e;
                }
                // Queued on the dispatcher, so handlers run there and not on the thread that ran
                // asmj.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eos owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Master-details payload for the two filters.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises getCTCLMasterDetailsCompleted if there are subscribers.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asmi.getCTCLMasterDetailsCompleted != null)) {
                        this.owner.asmi.getCTCLMasterDetailsCompleted(this.owner.asmi, new getCTCLMasterDetailsCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for Familycrossmonth, which takes the shared filters and date range plus
        /// one integer.
        /// </summary>
        private sealed class eou {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asmm;
            
            public string tcFirmfilter;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcBranchFilter;
            
            public string tcProductFilter;
            
            public int tnInclstkprice;
            
            /// <summary>
            /// Runs Familycrossmonth through the BLL report class or a channel and posts the
            /// outcome.
            /// </summary>
            public void asmn() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eou.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eou.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The same method name is used on both back ends, so only TwoTier decides
                    // where the work happens.
                    if (asmm.TwoTier) {
                        c.mResult = new BLL.BLLFranchiseeMISRpt(asmm.CurrentUserObj).Familycrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Familycrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception e) {
                    // The failure is kept for the event and the run ends normally.
                    c._Exception = e;
                }
                // Dispatching here keeps every Completed event of this client on the dispatcher
                // thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eou owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Cross-month report payload, null on failure.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Fires FamilycrossmonthCompleted with the stored outcome.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asmm.FamilycrossmonthCompleted != null)) {
                        this.owner.asmm.FamilycrossmonthCompleted(this.owner.asmm, new FamilycrossmonthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for DalvezoInterface, keyed by a firm number and a start and end date.
        /// </summary>
        private sealed class eow {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asmq;
            
            public string tcFirmNumber;
            
            public System.DateTime tdStartDate;
            
            public System.DateTime tdEndDate;
            
            /// <summary>
            /// Builds the interface data through the BLL or a channel and posts the clsZipFile
            /// outcome.
            /// </summary>
            public void asmr() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eow.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eow.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // In process, BLLDalvezoInterface is constructed with the current user object
                    // for this one call and then dropped.
                    if (asmq.TwoTier) {
                        c.mResult = new BLL.BLLDalvezoInterface(asmq.CurrentUserObj).DalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.DalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
                    }
                }
                catch (System.Exception e) {
                    // The exception travels to DalvezoInterfaceCompleted inside the event args.
                    c._Exception = e;
                }
                // Raise runs later on the dispatcher, after this method has already returned.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eow owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Interface payload, or null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises DalvezoInterfaceCompleted for the owning client.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asmq.DalvezoInterfaceCompleted != null)) {
                        this.owner.asmq.DalvezoInterfaceCompleted(this.owner.asmq, new DalvezoInterfaceCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for ExportDalvezoInterface. It takes the same three values as the
        /// previous holder but returns a string.
        /// </summary>
        private sealed class eoy {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asmu;
            
            public string tcFirmNumber;
            
            public System.DateTime tdStartDate;
            
            public System.DateTime tdEndDate;
            
            /// <summary>
            /// Runs the export through the BLL or the service and posts the string outcome.
            /// </summary>
            public void asmv() {
                FenraTo.MISReportProxy.MISReportsServiceClient.eoy.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.eoy.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // Same BLL class as the interface fetch, but calling ExportDalvezoInterface,
                    // whose result type is string rather than clsZipFile.
                    if (asmu.TwoTier) {
                        c.mResult = new BLL.BLLDalvezoInterface(asmu.CurrentUserObj).ExportDalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.ExportDalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
                    }
                }
                catch (System.Exception e) {
                    // Export failures surface only through ExportDalvezoInterfaceCompleted.
                    c._Exception = e;
                }
                // Dispatcher posting, as for every request in this client.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.eoy owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Export result string, null after failure.
                /// </summary>
                public string mResult;
                
                /// <summary>
                /// Fires ExportDalvezoInterfaceCompleted with the result and userState.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asmu.ExportDalvezoInterfaceCompleted != null)) {
                        this.owner.asmu.ExportDalvezoInterfaceCompleted(this.owner.asmu, new ExportDalvezoInterfaceCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for the data-category lookup, which takes no arguments.
        /// </summary>
        private sealed class epa {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asmy;
            
            /// <summary>
            /// Loads the data categories through BLLSettlementDetails or a channel and posts the
            /// result.
            /// </summary>
            public void asmz() {
                FenraTo.MISReportProxy.MISReportsServiceClient.epa.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.epa.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The BLL method is GetDataCategory and the channel method is getDataCategory.
                    // Only the casing of the names differs.
                    if (asmy.TwoTier) {
                        c.mResult = new BLL.BLLSettlementDetails(asmy.CurrentUserObj).GetDataCategory();
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.getDataCategory();
                    }
                }
                catch (System.Exception e) {
                    // The error is stored for the event rather than thrown.
                    c._Exception = e;
                }
                // The posted Raise carries the lookup outcome back to the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.epa owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Category payload, or null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises getDataCategoryCompleted if there are subscribers.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asmy.getDataCategoryCompleted != null)) {
                        this.owner.asmy.getDataCategoryCompleted(this.owner.asmy, new getDataCategoryCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for downloading a zip by file name. Unlike the other holders, the field
        /// is named FileName with a capital F.
        /// </summary>
        private sealed class epc {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asnc;
            
            public string FileName;
            
            /// <summary>
            /// Fetches the file through the BLL library or the service and hands the clsZipFile
            /// outcome to the dispatcher.
            /// </summary>
            public void asnd() {
                FenraTo.MISReportProxy.MISReportsServiceClient.epc.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.epc.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The BLL path calls DownloadFileBll and the service path DownloadZip, both
                    // with the file name only.
                    if (asnc.TwoTier) {
                        c.mResult = new BLL.bllLDClassLibrary(asnc.CurrentUserObj).DownloadFileBll(FileName);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.DownloadZip(FileName);
                    }
                }
                catch (System.Exception e) {
                    // A missing file or a transport error reaches the caller only as this stored
                    // exception.
                    c._Exception = e;
                }
                // Queued so DownloadZipCompleted handlers run on the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.epc owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Downloaded file payload, null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Fires DownloadZipCompleted with the result array, exception and userState.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asnc.DownloadZipCompleted != null)) {
                        this.owner.asnc.DownloadZipCompleted(this.owner.asnc, new DownloadZipCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for Fambreakupbrokmth. It has the same eleven fields as the Fambrokmth
        /// holder but feeds a different report.
        /// </summary>
        private sealed class epe {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asng;
            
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
            
            /// <summary>
            /// Last of the six double values. All six are passed in declaration order to both back
            /// ends.
            /// </summary>
            public double tnSixthbrok;
            
            /// <summary>
            /// Runs the breakup report through BLLFranchiseeMISRpt or a channel and posts the
            /// outcome.
            /// </summary>
            public void asnh() {
                FenraTo.MISReportProxy.MISReportsServiceClient.epe.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.epe.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The BLL and channel methods share the name Fambreakupbrokmth and get
                    // identical argument lists.
                    if (asng.TwoTier) {
                        c.mResult = new BLL.BLLFranchiseeMISRpt(asng.CurrentUserObj).Fambreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Fambreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                }
                catch (System.Exception e) {
                    // The exception goes into the event args; mResult keeps its initial null.
                    c._Exception = e;
                }
                // Posted regardless of the outcome, so every run that reaches this line produces
                // exactly one queued Raise.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.epe owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Breakup report payload.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises FambreakupbrokmthCompleted for the owning client.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asng.FambreakupbrokmthCompleted != null)) {
                        this.owner.asng.FambreakupbrokmthCompleted(this.owner.asng, new FambreakupbrokmthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for the introducer report Introbrokmth: shared filters plus one integer.
        /// </summary>
        private sealed class epg {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asnk;
            
            public string tcFirmfilter;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcBranchFilter;
            
            public string tcProductFilter;
            
            public int tnInclstkprice;
            
            /// <summary>
            /// Runs Introbrokmth through BLLIntroducerMISRpt or the service and posts the outcome.
            /// </summary>
            public void asnl() {
                FenraTo.MISReportProxy.MISReportsServiceClient.epg.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.epg.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // In-process path for introducer reports, using a separate BLL class from the
                    // franchisee reports above.
                    if (asnk.TwoTier) {
                        c.mResult = new BLL.BLLIntroducerMISRpt(asnk.CurrentUserObj).Introbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Introbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception e) {
                    // Failure is held for IntrobrokmthCompleted handlers.
                    c._Exception = e;
                }
                // Queues Raise on the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.epg owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Introducer report payload, null on failure.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Fires IntrobrokmthCompleted with this request's outcome.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asnk.IntrobrokmthCompleted != null)) {
                        this.owner.asnk.IntrobrokmthCompleted(this.owner.asnk, new IntrobrokmthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for Introbrokcompmth. It takes the shared filters and six double values,
        /// in the same layout as the franchisee brokerage holders.
        /// </summary>
        private sealed class epi {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asno;
            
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
            /// Runs Introbrokcompmth through the introducer BLL or a channel, then posts the
            /// outcome.
            /// </summary>
            public void asnp() {
                FenraTo.MISReportProxy.MISReportsServiceClient.epi.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.epi.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // The six doubles follow the product filter in both calls, in declaration
                    // order.
                    if (asno.TwoTier) {
                        c.mResult = new BLL.BLLIntroducerMISRpt(asno.CurrentUserObj).Introbrokcompmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Introbrokcompmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                    }
                }
                catch (System.Exception e) {
                    // The exception is kept; no result is assigned after a throw.
                    c._Exception = e;
                }
                // Dispatches the raise for this request.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.epi owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Comparison report payload.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Raises IntrobrokcompmthCompleted if there are subscribers.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asno.IntrobrokcompmthCompleted != null)) {
                        this.owner.asno.IntrobrokcompmthCompleted(this.owner.asno, new IntrobrokcompmthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Request holder for Introcrossmonth, the introducer counterpart of Familycrossmonth with
        /// the same six arguments.
        /// </summary>
        private sealed class epk {
            
            public FenraTo.MISReportProxy.MISReportsServiceClient asns;
            
            public string tcFirmfilter;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcBranchFilter;
            
            public string tcProductFilter;
            
            public int tnInclstkprice;
            
            /// <summary>
            /// Runs Introcrossmonth through BLLIntroducerMISRpt or a channel and posts the outcome.
            /// </summary>
            public void asnt() {
                FenraTo.MISReportProxy.MISReportsServiceClient.epk.Completion c = new FenraTo.MISReportProxy.MISReportsServiceClient.epk.Completion();
                c.owner = this;
                c._Exception = null;
                c.mResult = null;
                try {
                    // TwoTier picks the in-process introducer BLL; otherwise a new channel is
                    // used.
                    if (asns.TwoTier) {
                        c.mResult = new BLL.BLLIntroducerMISRpt(asns.CurrentUserObj).Introcrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        FenraTo.MISReportProxy.MISReportsService channel = FenraTo.ServiceFactory.CreateMISReportsClient();
                        c.mResult = channel.Introcrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception e) {
                    // Error recorded for IntrocrossmonthCompleted handlers.
                    c._Exception = e;
                }
                // Raise is queued on the dispatcher and runs after this method returns.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(c.Raise), new object[0]);
            }
            
            /// <summary>
            /// Caller token returned in the event args.
            /// </summary>
            public object userState;
            
            internal sealed class Completion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.epk owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Cross-month introducer payload, null on failure.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Builds IntrocrossmonthCompletedEventArgs with cancelled set to false and fires
                /// the event for subscribers.
                /// </summary>
                public void Raise() {
                    if ((this.owner.asns.IntrocrossmonthCompleted != null)) {
                        this.owner.asns.IntrocrossmonthCompleted(this.owner.asns, new IntrocrossmonthCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
    }
}
