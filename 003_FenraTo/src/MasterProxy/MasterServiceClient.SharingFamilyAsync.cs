/*
 * Carries out the client scrip brokerage, consolidated scrip, brokerage sharing and family master
 * calls as job objects, each holding its inputs, the owning client and a caller token. A job's Run
 * calls either in-process business logic built with the owner's CurrentUserObj or a remote master
 * client from ServiceFactory, chosen by the owner's TwoTier flag, and it works synchronously on
 * the thread that calls it. The result, any extra outputs and any caught exception go into a
 * Completion, whose RaiseCompleted is queued on the WPF dispatcher to raise the owner's matching
 * event. View jobs also write role buttons onto the owner, and their completions read them back
 * when raising.
 */
namespace FenraTo.MasterProxy {
    using System;
    using System.Collections.Generic;
    using System.Windows;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        partial class dna
        {
            /// <summary>
            /// Client whose GetClientScripBrokerageBrowseCompleted event the nested dnb raises; dnb
            /// reaches it only through its aqiz field, so this must be set before aqja runs.
            /// </summary>
            public MasterServiceClient aqix;
            /// <summary>
            /// Caller token handed unchanged to the event args as their user state, letting a
            /// handler tell apart several calls that share one event.
            /// </summary>
            public object userState;
            partial class dnb
            {
                /// <summary>
                /// Enclosing dna instance; aqja reads both the client and the user state through
                /// it.
                /// </summary>
                public dna aqiz;
                /// <summary>
                /// Result placed as the only element, index 0, of the array handed to the event
                /// args.
                /// </summary>
                public Model.clsZipFile mResult;
                /// <summary>
                /// Error handed to the event args; a null value there marks the call as having
                /// succeeded.
                /// </summary>
                public System.Exception _Exception;
                /// <summary>
                /// Raises the browse completion event on aqiz.aqix with the stored result, error
                /// and user state, passing false as the cancelled flag. Unlike the job classes
                /// below, it does not queue itself on the dispatcher, so handlers run on whichever
                /// thread calls aqja.
                /// </summary>
                public void aqja()
                {
                    // With no handler attached the method returns without building event args, and
                    // the stored result and error are dropped.
                    if (aqiz.aqix.GetClientScripBrokerageBrowseCompleted != null)
                        aqiz.aqix.GetClientScripBrokerageBrowseCompleted(aqiz.aqix, new GetClientScripBrokerageBrowseCompletedEventArgs(new object[] {mResult},
                            _Exception, false, aqiz.userState));
                }
            }
        }

        /// <summary>
        /// Runs one client scrip brokerage search off the screen thread and posts the outcome back
        /// through a completion event.
        /// </summary>
        private class SearchClientScripBrokerageJob
        {
            /// <summary>
            /// Client that supplies the TwoTier mode flag, the CurrentUserObj for local logic and
            /// the completion event; Run and RaiseCompleted both go through it, so it has to be set
            /// before Run is called.
            /// </summary>
            public MasterServiceClient owner;
            /// <summary>
            /// Search text forwarded unchanged, in the same position, to both the local and the
            /// remote call; an empty or null value is passed on as is, with no check here.
            /// </summary>
            public string lcSearchstring;
            public string lcSubString;
            /// <summary>
            /// Not read by Run itself; it travels through completion.job into the event args, so
            /// the handler gets back the token supplied with the request.
            /// </summary>
            public object userState;

            /// <summary>
            /// Every job follows the same order: build the completion, call the local logic or the
            /// remote service, catch any failure, then post the completion to the screen thread.
            /// </summary>
            public void Run()
            {
                // A fresh completion per run keeps each run's result and error apart, and the
                // dispatcher delegate below keeps this object alive until the event has been
                // raised.
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                // If either call throws, this null is what the handler receives as the result
                // alongside the error.
                completion.mResult =null;
                try
                {
                    // TwoTier selects local business logic built with the current user, and
                    // otherwise a fresh remote client from the factory is used for the call.
                    if (owner.TwoTier)
                    {
                        // A new business logic object is built for every run, with CurrentUserObj
                        // read at that moment, so a change of user on the owner takes effect on
                        // the next call.
                        completion.mResult = new BLL.bllClientScripBrokerage(owner.CurrentUserObj)
                            .SearchClientScripBrokerage(lcSearchstring, lcSubString);
                    }
                    else
                    {
                        // A new remote client is created for each call rather than shared between
                        // jobs.
                        var client = ServiceFactory.CreateMasterClient();
                        // The assignment happens only when the remote call returns normally; a
                        // thrown fault skips it and leaves mResult null for the handler.
                        completion.mResult = client.SearchClientScripBrokerage(lcSearchstring, lcSubString);
                    }
                }
                catch (Exception e)
                {
                    // Any exception is kept instead of rethrown, so the event still fires and the
                    // handler sees the error in its args.
                    completion._Exception = e;
                }
                // BeginInvoke queues the event on the dispatcher without waiting, so handlers run
                // on the screen thread after this method has returned.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            /// <summary>
            /// Holds the result or the error of one run and raises the owner's event from the
            /// screen thread.
            /// </summary>
            public class Completion
            {
                /// <summary>
                /// Back reference used by RaiseCompleted to find the owner and the caller's user
                /// state; Run sets it right after creating the completion.
                /// </summary>
                public SearchClientScripBrokerageJob job;
                /// <summary>
                /// Failure caught in Run, or null after a successful call; handlers should check it
                /// before using the result.
                /// </summary>
                public Exception _Exception;
                /// <summary>
                /// Search result given to the handler as element 0 of the results array.
                /// </summary>
                public Model.clsZipFile mResult;

                /// <summary>
                /// Does nothing when no handler is attached; the cancelled flag passed on is always
                /// false.
                /// </summary>
                public void RaiseCompleted()
                {
                    // The test and the raise both run on the dispatcher thread, because this
                    // method is only reached through the BeginInvoke in Run.
                    if (job.owner.SearchClientScripBrokerageCompleted != null)
                        job.owner.SearchClientScripBrokerageCompleted(job.owner, new SearchClientScripBrokerageCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }

        }

        /// <summary>
        /// Sends a client scrip brokerage update with the given user action and returns a string
        /// result.
        /// </summary>
        private class GetClientScripBrokerageUpdateJob
        {
            /// <summary>
            /// Client that decides the mode, supplies the current user for local logic and carries
            /// the update completion event.
            /// </summary>
            public MasterServiceClient owner;
            /// <summary>
            /// Update parameters handed as is to the local logic or the remote client; this job
            /// neither checks them nor builds new ones.
            /// </summary>
            public Model.ClientScripBrokerageParam vClientScripBrokerageParam;
            /// <summary>
            /// Action name sent with the parameters on both paths, in second position after the
            /// parameter object.
            /// </summary>
            public string UserAction;
            public object userState;

            /// <summary>
            /// Follows the same build, call, catch and post sequence as the search job, but the
            /// result is a string instead of a zip file model.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                // A failed update therefore reports a null string, whereas SetFamilyDetailsJob
                // starts its string result as empty instead.
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local update through bllClientScripBrokerage, the same business logic
                        // class that the search, file output, company and name jobs use.
                        completion.mResult = new BLL.bllClientScripBrokerage(owner.CurrentUserObj).GetClientScripBrokerageUpdate(
                         vClientScripBrokerageParam, UserAction);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote update takes the same two arguments in the same order as the
                        // local call.
                        completion.mResult = client.GetClientScripBrokerageUpdate(vClientScripBrokerageParam, UserAction);
                    }
                }
                catch (Exception e)
                {
                    // Kept for the event; the exception is not rethrown, so Run itself returns
                    // normally even when the update fails.
                    completion._Exception = e;
                }
                // Queued rather than raised directly, so the handler runs later on the dispatcher
                // thread, after Run has returned.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetClientScripBrokerageUpdateJob job;
                public Exception _Exception;
                /// <summary>
                /// String returned by the update, or null when it threw.
                /// </summary>
                public string mResult;

                public void RaiseCompleted()
                {
                    // The event args receive a one-element array holding the update's string
                    // result.
                    if (job.owner.GetClientScripBrokerageUpdateCompleted != null)
                        job.owner.GetClientScripBrokerageUpdateCompleted(job.owner, new GetClientScripBrokerageUpdateCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Builds a client scrip brokerage file output and returns both the file result and an
        /// output type.
        /// </summary>
        private class GetDosClientScripBrokerageJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Main input string for the file output, forwarded first on the local call and second,
            /// after the out output type, on the remote call.
            /// </summary>
            public string tcMainstring;
            public string tcfilename;
            /// <summary>
            /// The copy count and file type below are passed through unchecked, so zero or negative
            /// values reach the business logic or the service as given.
            /// </summary>
            public int tncopies;
            public int tnFileType;
            /// <summary>
            /// Start and end codes are forwarded as the last two inputs on both paths, in the same
            /// order.
            /// </summary>
            public string tcStartCode;
            public string tcEndCode;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string rather than null, so a failure before either call
                // still hands the event a non-null output type.
                completion.p_OutputType = string.Empty;
                try
                {
                    // Because ref passes the field's current value in, the local logic starts from
                    // the empty string set above and may replace it.
                    if (owner.TwoTier)
                    {
                        // The local logic returns the output type through a ref argument, while
                        // the remote call below returns it as an out parameter in first position.
                        completion.mResult = new BLL.bllClientScripBrokerage(owner.CurrentUserObj).GetDosClientScripBrokerage(
                            tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode,
                            ref completion.p_OutputType);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The out argument writes straight into completion.p_OutputType; if the
                        // remote call throws before assigning it, the field keeps the empty string
                        // set earlier.
                        completion.mResult = client.GetDosClientScripBrokerage(out completion.p_OutputType, tcMainstring, tcfilename, tncopies,
                           tnFileType, tcStartCode, tcEndCode);
                    }
                }
                catch (Exception e)
                {
                    // The exception is stored as is; the result and output type keep whatever
                    // values they held when it was thrown.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetDosClientScripBrokerageJob job;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Output type, sent to the handler as index 1 of the results array, right after
                /// the file result.
                /// </summary>
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    // The args are built from a two-element array, with the file result at index 0
                    // and the output type at index 1.
                    if (job.owner.GetDosClientScripBrokerageCompleted != null)
                        job.owner.GetDosClientScripBrokerageCompleted(job.owner, new GetDosClientScripBrokerageCompletedEventArgs(new object[] {mResult, p_OutputType},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Looks up client scrip company data for a search string and sub string.
        /// </summary>
        private class GetClientScripCompanyJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Search and sub strings go to getClientScripCompany on both paths, in the same order.
            /// </summary>
            public string lcSearchstring;
            public string lcSubString;
            public object userState;

            /// <summary>
            /// Same sequence as the other jobs; only the business logic method and the completion
            /// event differ.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local lookup through bllClientScripBrokerage, built with the owner's
                        // current user.
                        completion.mResult = new BLL.bllClientScripBrokerage(owner.CurrentUserObj).getClientScripCompany(lcSearchstring,
                            lcSubString);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote method name starts with a lower-case g, and the event raised
                        // later carries the same spelling.
                        completion.mResult = client.getClientScripCompany(lcSearchstring, lcSubString);
                    }
                }
                catch (Exception e)
                {
                    // Stored so the event still fires; the handler then sees a null result
                    // together with this error.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetClientScripCompanyJob job;
                public Exception _Exception;
                /// <summary>
                /// Company data returned by the lookup, null if it failed.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // The event is spelled getClientScripCompanyCompleted, with a lower-case g
                    // like the method, while the job class name is capitalised.
                    if (job.owner.getClientScripCompanyCompleted != null)
                        job.owner.getClientScripCompanyCompleted(job.owner, new getClientScripCompanyCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Looks up a client scrip name by search type and code.
        /// </summary>
        private class GetClientScripnNameJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Search type and search code are forwarded, in that order, to GetClientScripnName on
            /// both paths.
            /// </summary>
            public string tcSearchType;
            public string tcSearchCode;
            public object userState;

            /// <summary>
            /// Runs the name lookup synchronously on the calling thread and then posts the outcome
            /// to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local lookup through bllClientScripBrokerage with the owner's current
                        // user.
                        completion.mResult = new BLL.bllClientScripBrokerage(owner.CurrentUserObj).GetClientScripnName(tcSearchType,
                            tcSearchCode);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote call takes the same two strings in the same order.
                        completion.mResult = client.GetClientScripnName(tcSearchType, tcSearchCode);
                    }
                }
                catch (Exception e)
                {
                    // Kept for the handler, which gets a null result with this error.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetClientScripnNameJob job;
                public Exception _Exception;
                /// <summary>
                /// Name data from the lookup, or null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element results array, with the name data at index 0.
                    if (job.owner.GetClientScripnNameCompleted != null)
                        job.owner.GetClientScripnNameCompleted(job.owner, new GetClientScripnNameCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Loads the consolidated scrip view and also returns a record count and the role buttons.
        /// </summary>
        private class GetConsolidatedScripViewJob
        {
            /// <summary>
            /// Client whose RoleButtonArrey and RoleButton fields this job writes, so every job on
            /// the same owner that touches those fields uses the same storage.
            /// </summary>
            public MasterServiceClient owner;
            /// <summary>
            /// Nullable record number forwarded as is; a null value reaches the business logic or
            /// the service unchanged.
            /// </summary>
            public int? vRecordnumber;
            /// <summary>
            /// AllRecords and SearchRecord are forwarded on both paths, but their positions differ
            /// between the local and the remote signatures.
            /// </summary>
            public bool AllRecords;
            public bool SearchRecord;
            /// <summary>
            /// Code and option type strings are passed last on both paths, in the same order.
            /// </summary>
            public string lcOownCode;
            public string tcOptionType;
            public object userState;

            /// <summary>
            /// Returns three values to the handler: the view data, a record count and the owner's
            /// role buttons, the last read from the owner rather than kept on the completion.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                // Count starts at zero so a failed call reports zero records to the handler.
                completion.vCount = 0;
                try
                {
                    // Local signature order is record number, AllRecords, ref count, SearchRecord,
                    // code, option type, then the ref role button array; the ref count starts at
                    // the zero set above.
                    if (owner.TwoTier)
                    {
                        // If the local logic leaves RoleButtonArrey null, the List copy that
                        // follows throws ArgumentNullException, which the catch reports as the
                        // error even though mResult has already been set.
                        completion.mResult = new BLL.bllConsolidatedScripBrokerage(owner.CurrentUserObj).GetConsolidatedScripView(
                            vRecordnumber, AllRecords, ref completion.vCount, SearchRecord, lcOownCode, tcOptionType,ref owner.RoleButtonArrey);
                        // The local logic fills RoleButtonArrey by reference, and a list copy is
                        // then stored in RoleButton, so the completion event reads the same owner
                        // field on both paths.
                        owner.RoleButton = new List<string>(owner.RoleButtonArrey);
                    }
                    else
                    {
                        // If the remote call throws before assigning its out arguments, vCount
                        // stays at zero and owner.RoleButton keeps its earlier value, which the
                        // failed event then carries.
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote call writes the count and the role buttons straight into out
                        // parameters, one into this completion and one onto the shared owner, so
                        // no copying step is needed here.
                        completion.mResult = client.GetConsolidatedScripView(out completion.vCount,
                            out owner.RoleButton,   vRecordnumber, AllRecords, SearchRecord,  lcOownCode,  tcOptionType);
                    }

                }
                catch (Exception e)
                {
                    // Stored for the handler; Run returns normally either way.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetConsolidatedScripViewJob job;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Record count filled through the ref or out argument, zero when the call failed
                /// before setting it.
                /// </summary>
                public int vCount;

                public void RaiseCompleted()
                {
                    // owner.RoleButton, at index 2, is read when the dispatcher runs this method,
                    // not when Run finished, so the handler gets the owner's value at raise time.
                    if (job.owner.GetConsolidatedScripViewCompleted != null)
                        job.owner.GetConsolidatedScripViewCompleted(job.owner, new GetConsolidatedScripViewCompletedEventArgs(
                            new object[] {mResult, vCount, job.owner.RoleButton},
                            _Exception, false, job.userState));
                }
            }

        }

        /// <summary>
        /// Browses consolidated scrip brokerage for the given strings and option type.
        /// </summary>
        private class GetConsolidatedScripBrkBrowseJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Main string, sub string and option type are forwarded in that order on both paths.
            /// </summary>
            public string tcMainstring;
            public string tcSubstring;
            public string tcOptionType;
            /// <summary>
            /// Error text passed by reference to both the local and the remote call; Run never
            /// resets it, so each call receives whatever value the field holds at that moment.
            /// </summary>
            public string p_Error;
            public object userState;

            /// <summary>
            /// Same build, call, catch and post sequence as the other jobs, with no extra values
            /// placed on the completion.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    // Local path uses bllConsolidatedScripBrokerage, the class shared with the
                    // consolidated view and update jobs.
                    if (owner.TwoTier)
                    {
                        // p_Error is passed by reference on the job itself, so any value written
                        // back stays on this job and does not go into the completion.
                        completion.mResult = new BLL.bllConsolidatedScripBrokerage(owner.CurrentUserObj).GetConsolidatedScripBrkBrowse(
                            tcMainstring,
                            tcSubstring, tcOptionType, ref p_Error);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote call uses the same argument order as the local one, with
                        // p_Error by reference last.
                        completion.mResult = client.GetConsolidatedScripBrkBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                }
                catch (Exception e)
                {
                    // Stored so the event still fires with a null result and this error.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetConsolidatedScripBrkBrowseJob job;
                public Exception _Exception;
                /// <summary>
                /// Browse data, or null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // Raised with false as the cancelled flag and the job's user state, like the
                    // other completions.
                    if (job.owner.GetConsolidatedScripBrkBrowseCompleted != null)
                        job.owner.GetConsolidatedScripBrkBrowseCompleted(job.owner, new GetConsolidatedScripBrkBrowseCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Sends a consolidated scrip brokerage update with the given user action.
        /// </summary>
        private class GetConsolidatedScripBrokerageUpdateJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Consolidated update parameters handed through unchanged to either path.
            /// </summary>
            public Model.ConsolidatedScripBrkParam vConsolidatedScripBrkParam;
            public string UserAction;
            public object userState;

            /// <summary>
            /// Runs the consolidated update, then posts its string result or error to the
            /// dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local update through bllConsolidatedScripBrokerage, built with the
                        // owner's current user.
                        completion.mResult = new BLL.bllConsolidatedScripBrokerage(owner.CurrentUserObj).GetConsolidatedScripBrokerageUpdate(
                         vConsolidatedScripBrkParam,
                           UserAction);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote update takes the parameter object and action in the same
                        // order as the local call.
                        completion.mResult = client.GetConsolidatedScripBrokerageUpdate(vConsolidatedScripBrkParam, UserAction);
                    }
                }
                catch (Exception e)
                {
                    // Caught and kept, so a failed update still reaches the handler instead of
                    // escaping Run.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetConsolidatedScripBrokerageUpdateJob job;
                public Exception _Exception;
                /// <summary>
                /// Update result string, null when the call threw.
                /// </summary>
                public string mResult;

                public void RaiseCompleted()
                {
                    // One-element array with the update string at index 0.
                    if (job.owner.GetConsolidatedScripBrokerageUpdateCompleted != null)
                        job.owner.GetConsolidatedScripBrokerageUpdateCompleted(job.owner, new GetConsolidatedScripBrokerageUpdateCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Loads the brokerage sharing view with a record count and role buttons.
        /// </summary>
        private class GetBrokerageSharingViewJob
        {
            /// <summary>
            /// Client whose role button fields are written by this job and read back by its
            /// completion.
            /// </summary>
            public MasterServiceClient owner;
            /// <summary>
            /// Nullable record number forwarded unchanged on both paths.
            /// </summary>
            public int? vRecordnumber;
            public bool AllRecords;
            public bool SearchRecord;
            /// <summary>
            /// Code and option type are the last two inputs on both paths.
            /// </summary>
            public string lcOownCode;
            public string tcOptionType;
            public object userState;

            /// <summary>
            /// Same three-part outcome as the consolidated view job: view data, record count and
            /// the owner's role buttons.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                // Zero is the count reported when the call fails.
                completion.vCount = 0;
                try
                {
                    // The local call order matches the consolidated view: record number,
                    // AllRecords, ref count, SearchRecord, code, option type, then the ref role
                    // button array.
                    if (owner.TwoTier)
                    {
                        // A null RoleButtonArrey left by the local logic makes the List copy below
                        // throw ArgumentNullException, reported through the catch while mResult is
                        // already set.
                        completion.mResult = new BLL.bllBrokerageSharing(owner.CurrentUserObj).GetBrokerageSharingView(vRecordnumber,
                            AllRecords,
                            ref completion.vCount, SearchRecord, lcOownCode, tcOptionType,ref owner.RoleButtonArrey);
                        // As with the consolidated view, a list copy of the role buttons from the
                        // local logic is stored on the owner so the completion event reads
                        // RoleButton on either path.
                        owner.RoleButton = new List<string>(owner.RoleButtonArrey);
                    }
                    else
                    {
                        // If the remote call throws before its out arguments are assigned, vCount
                        // stays zero and owner.RoleButton keeps its previous value.
                        var client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetBrokerageSharingView(out completion.vCount,
                            out owner.RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                    }
                }
                catch (Exception e)
                {
                    // Stored for the handler; Run itself does not throw.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetBrokerageSharingViewJob job;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Count filled through the ref or out argument, zero after an early failure.
                /// </summary>
                public int vCount;

                public void RaiseCompleted()
                {
                    // Role buttons at index 2 are read from the owner when the dispatcher raises
                    // the event.
                    if (job.owner.GetBrokerageSharingViewCompleted != null)
                        job.owner.GetBrokerageSharingViewCompleted(job.owner, new GetBrokerageSharingViewCompletedEventArgs(new object[] {mResult, vCount,job.owner.RoleButton},
                            _Exception, false, job.userState));
                }
            }

        }

        /// <summary>
        /// Browses brokerage sharing for the given strings and option type.
        /// </summary>
        private class GetBrokerageSharingBrowseJob
        {
            /// <summary>
            /// Client that chooses the mode and carries the browse completion event.
            /// </summary>
            public MasterServiceClient owner;
            public string tcMainstring;
            public string tcSubstring;
            public string tcOptionType;
            /// <summary>
            /// Error text passed by reference on both paths; it is never reset by Run, so each call
            /// starts from the field's current value.
            /// </summary>
            public string p_Error;
            public object userState;

            /// <summary>
            /// Browses brokerage sharing and posts only the result or error to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // p_Error is passed by reference and stays on the job, and the completion
                        // event carries only the result.
                        completion.mResult = new BLL.bllBrokerageSharing(owner.CurrentUserObj).GetBrokerageSharingBrowse(tcMainstring,
                            tcSubstring,
                            tcOptionType, ref p_Error);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // Remote browse with the same argument order as the local call, p_Error
                        // last by reference.
                        completion.mResult = client.GetBrokerageSharingBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    }
                }
                catch (Exception e)
                {
                    // Kept so the handler sees this error with a null result.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }

            public class Completion
            {
                public GetBrokerageSharingBrowseJob job;
                public Exception _Exception;
                /// <summary>
                /// Browse data, null when the call failed.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element results array, raised with false as the cancelled flag.
                    if (job.owner.GetBrokerageSharingBrowseCompleted != null)
                        job.owner.GetBrokerageSharingBrowseCompleted(job.owner, new GetBrokerageSharingBrowseCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Sends a brokerage sharing update with the given user action.
        /// </summary>
        private class GetBrokerageSharingUpdateJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Brokerage sharing parameters forwarded unchanged to either path.
            /// </summary>
            public Model.BrokerageSharingMasterParam vBrokerageSharingMasterParam;
            public string UserAction;
            public object userState;

            /// <summary>
            /// Runs the brokerage sharing update and posts its string result or error.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult =   null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local update through bllBrokerageSharing with the owner's current user.
                        completion.mResult = new BLL.bllBrokerageSharing(owner.CurrentUserObj).GetBrokerageSharingUpdate(
                            vBrokerageSharingMasterParam,
                            UserAction);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote update takes the same two arguments in the same order.
                        completion.mResult = client.GetBrokerageSharingUpdate(vBrokerageSharingMasterParam, UserAction);
                    }
                }
                catch (Exception e)
                {
                    // Stored so the event still fires after a failure.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }

            public class Completion
            {
                public GetBrokerageSharingUpdateJob job;
                public Exception _Exception;
                /// <summary>
                /// Update result string, null when the call threw.
                /// </summary>
                public string mResult;

                public void RaiseCompleted()
                {
                    // One-element array with the update string at index 0.
                    if (job.owner.GetBrokerageSharingUpdateCompleted != null)
                        job.owner.GetBrokerageSharingUpdateCompleted(job.owner, new GetBrokerageSharingUpdateCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Builds a brokerage sharing file output and returns the file result and an output type.
        /// </summary>
        private class GetDosBrokerageSharingJob
        {
            public MasterServiceClient owner;
            public string tcMainstring;
            public string tcfilename;
            /// <summary>
            /// Copies and file type are forwarded without any range check.
            /// </summary>
            public int tncopies;
            public int tnFileType;
            public string tcStartCode;
            public string tcEndCode;
            public object userState;

            /// <summary>
            /// Same flow as the client scrip file output job, but through the brokerage sharing
            /// logic and event.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                // A failure leaves the file result null while the output type stays as set next.
                completion.mResult = null;
                // Empty rather than null, so the event receives a non-null output type even when
                // the call throws.
                completion.p_OutputType = string.Empty;
                try
                {
                    // The ref output type passes the empty string in, so the local logic starts
                    // from empty and may overwrite it.
                    if (owner.TwoTier)
                    {
                        completion.mResult = new BLL.bllBrokerageSharing(owner.CurrentUserObj).GetDosBrokerageSharing(tcMainstring,
                            tcfilename,
                            tncopies, tnFileType, tcStartCode, tcEndCode, ref completion.p_OutputType);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote signature puts the out output type first, ahead of the
                        // inputs, unlike the local ref argument at the end.
                        completion.mResult = client.GetDosBrokerageSharing(out completion.p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType,
                            tcStartCode, tcEndCode);
                    }
                }
                catch (Exception e)
                {
                    // Stored as is; the result and output type keep the values they had when the
                    // exception was thrown.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }

            public class Completion
            {
                public GetDosBrokerageSharingJob job;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Output type sent to the handler at index 1.
                /// </summary>
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    // Two-element array: file result at index 0, output type at index 1.
                    if (job.owner.GetDosBrokerageSharingCompleted != null)
                        job.owner.GetDosBrokerageSharingCompleted(job.owner, new GetDosBrokerageSharingCompletedEventArgs(new object[] {mResult, p_OutputType},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Fetches NRI file export clients for a category flag and a filter string.
        /// </summary>
        private class GetNRIFileExpClientJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Category flag and filter string are forwarded in that order on both paths.
            /// </summary>
            public bool llUCCCategory;
            public string tcFilterString;
            public object userState;

            /// <summary>
            /// Fetches the client list and posts the result or error to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Uses bllBrokerageSharing for this client lookup, the same class as the
                        // brokerage sharing jobs.
                        completion.mResult = new BLL.bllBrokerageSharing(owner.CurrentUserObj).getNRIFileExpClient(llUCCCategory,
                            tcFilterString);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote method and the event both begin with a lower-case g.
                        completion.mResult = client.getNRIFileExpClient(llUCCCategory, tcFilterString);
                    }
                }
                catch (Exception e)
                {
                    // Kept so the handler receives this error with a null result.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetNRIFileExpClientJob job;
                public Exception _Exception;
                /// <summary>
                /// Client data from the lookup, null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element results array with the client data at index 0.
                    if (job.owner.getNRIFileExpClientCompleted != null)
                        job.owner.getNRIFileExpClientCompleted(job.owner, new getNRIFileExpClientCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }

        }

        /// <summary>
        /// Loads family details with a record count and the role buttons.
        /// </summary>
        private class GetFamilyDetailsJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Nullable record number passed unchanged on both paths.
            /// </summary>
            public int? vRecordnumber;
            public bool AllRecords;
            /// <summary>
            /// Family code, country loading flag and option type follow the record inputs on both
            /// paths, in the same order.
            /// </summary>
            public string vFamilyCode;
            public bool IsLoadCountry;
            public string tcOptionType;
            public object userState;

            /// <summary>
            /// Returns the family details, a record count and the owner's role buttons, like the
            /// two view jobs.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                // Zero is the count handed to the handler if the call fails.
                completion.vCount = 0;
                try
                {
                    // The local call order is record number, AllRecords, family code,
                    // IsLoadCountry, option type, then ref count and ref role button array at the
                    // end.
                    if (owner.TwoTier)
                    {
                        // A null RoleButtonArrey left by the local logic makes the List copy below
                        // throw ArgumentNullException, reported as the error even though mResult
                        // is set.
                        completion.mResult = new BLL.bllFamilyMaster(owner.CurrentUserObj).GetFamilyDetails(vRecordnumber, AllRecords,
                            vFamilyCode,
                            IsLoadCountry, tcOptionType, ref completion.vCount, ref owner.RoleButtonArrey);
                        // Keeps RoleButton in step with the array filled by the local family
                        // logic, since the completion event reads only RoleButton.
                        owner.RoleButton = new List<string>(owner.RoleButtonArrey);
                    }
                    else
                    {
                        // If the remote call throws before writing its out arguments, vCount stays
                        // zero and owner.RoleButton keeps its earlier value.
                        var client = ServiceFactory.CreateMasterClient();
                        // Out parameters come first in the remote signature, unlike the local
                        // call, where count and role buttons are passed by reference at the end.
                        completion.mResult = client.GetFamilyDetails(out completion.vCount,out owner.RoleButton,vRecordnumber,AllRecords,vFamilyCode,IsLoadCountry,tcOptionType);
                    }
                }
                catch (Exception e)
                {
                    // Stored for the handler; Run returns normally either way.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }

            public class Completion
            {
                public GetFamilyDetailsJob job;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Count from the ref or out argument, zero after an early failure.
                /// </summary>
                public int vCount;

                public void RaiseCompleted()
                {
                    // Three-element array; the role buttons at index 2 come from the owner at
                    // raise time.
                    if (job.owner.GetFamilyDetailsCompleted != null)
                        job.owner.GetFamilyDetailsCompleted(job.owner, new GetFamilyDetailsCompletedEventArgs(new object[] {mResult, vCount, job.owner.RoleButton},
                            _Exception, false, job.userState));
                }
            }

        }

        /// <summary>
        /// Fetches a blank family segment activation, which takes no input.
        /// </summary>
        private class GetBlankFamilySegmentActivationJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Only the caller token is stored, since neither call takes an argument.
            /// </summary>
            public object userState;

            /// <summary>
            /// Fetches the blank activation data and posts it, or the error, to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local call through bllFamilyMaster, the class shared with the other
                        // family jobs.
                        completion.mResult = new BLL.bllFamilyMaster(owner.CurrentUserObj).GetBlankFamilySegmentActivation();
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote call also takes no arguments.
                        completion.mResult = client.GetBlankFamilySegmentActivation();
                    }
                }
                catch (Exception e)
                {
                    // Kept so a failure still reaches the handler with a null result.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetBlankFamilySegmentActivationJob job;
                public Exception _Exception;
                /// <summary>
                /// Blank activation data, null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element results array with the data at index 0.
                    if (job.owner.GetBlankFamilySegmentActivationCompleted != null)
                        job.owner.GetBlankFamilySegmentActivationCompleted(job.owner, new GetBlankFamilySegmentActivationCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Fetches segment activation for one family code.
        /// </summary>
        private class GetFamilySegmentActivationJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Family code forwarded to both paths; on the local path it is joined by a fixed
            /// second argument.
            /// </summary>
            public string vFamilyCode;
            public object userState;

            /// <summary>
            /// Fetches the activation data for one family code and posts it to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // The local call passes 1 as a second argument that the remote call does
                        // not take, so the two paths do not share a signature here.
                        completion.mResult = new BLL.bllFamilyMaster(owner.CurrentUserObj).GetFamilySegmentActivation(vFamilyCode,
                            1);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetFamilySegmentActivation(vFamilyCode);
                    }
                }
                catch (Exception e)
                {
                    // Stored so the handler sees this error with a null result.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetFamilySegmentActivationJob job;
                public Exception _Exception;
                /// <summary>
                /// Activation data for the family code, null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element array, raised with false as the cancelled flag and the job's
                    // user state.
                    if (job.owner.GetFamilySegmentActivationCompleted != null)
                        job.owner.GetFamilySegmentActivationCompleted(job.owner, new GetFamilySegmentActivationCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Fetches other family details, which takes no input.
        /// </summary>
        private class GetFamilyOtherDetailsJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Only the caller token is kept, since neither path takes input.
            /// </summary>
            public object userState;

            /// <summary>
            /// Fetches the other family details and posts the result or error.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // Local call through bllFamilyMaster with the owner's current user.
                        completion.mResult = new BLL.bllFamilyMaster(owner.CurrentUserObj).GetFamilyOtherDetails();
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // The remote call takes no arguments either.
                        completion.mResult = client.GetFamilyOtherDetails();
                    }
                }
                catch (Exception e)
                {
                    // Kept so the handler still gets the event after a failure.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }
            public class Completion
            {
                public GetFamilyOtherDetailsJob job;
                public Exception _Exception;
                /// <summary>
                /// Details data, null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element results array with the data at index 0.
                    if (job.owner.GetFamilyOtherDetailsCompleted != null)
                        job.owner.GetFamilyOtherDetailsCompleted(job.owner, new GetFamilyOtherDetailsCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Produces family output from the given main string, selection, file name, copies, company
        /// name and action.
        /// </summary>
        private class GetFamilyJob
        {
            public MasterServiceClient owner;
            public string tcMainString;
            /// <summary>
            /// Angle selection and number of copies are integers passed through without any range
            /// check.
            /// </summary>
            public int tnAngleSelection;
            public string tcOutputFileName;
            public int tnNoOfCopies;
            /// <summary>
            /// Company name, spelled tcCompnayName, forwarded fifth, just before the action.
            /// </summary>
            public string tcCompnayName;
            public string tcAction;
            public object userState;

            /// <summary>
            /// Produces the family output and posts the result or error to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (owner.TwoTier)
                    {
                        // getfamily is spelled in lower case on both paths and takes its six
                        // arguments in the same order locally and remotely.
                        completion.mResult = new BLL.bllFamilyMaster(owner.CurrentUserObj).getfamily(tcMainString, tnAngleSelection,
                            tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.getfamily(tcMainString, tnAngleSelection, tcOutputFileName, tnNoOfCopies,
                            tcCompnayName, tcAction);
                    }
                }
                catch (Exception e)
                {
                    // Stored so the event still fires with a null result.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }

            public class Completion
            {
                public GetFamilyJob job;
                public Exception _Exception;
                /// <summary>
                /// Family output data, null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // One-element array with the output data at index 0.
                    if (job.owner.getfamilyCompleted != null)
                        job.owner.getfamilyCompleted(job.owner, new getfamilyCompletedEventArgs(new object[] {mResult},
                            _Exception, false, job.userState));
                }
            }
        }

        /// <summary>
        /// Saves family details with the given user action and returns a result and a message.
        /// </summary>
        private class SetFamilyDetailsJob
        {
            public MasterServiceClient owner;
            /// <summary>
            /// Family data to save, forwarded unchanged to either path.
            /// </summary>
            public Model.FullFamilyMaster vFamilyParam;
            /// <summary>
            /// Action name sent with the family data on both paths, after it.
            /// </summary>
            public string UserAction;
            public object userState;

            /// <summary>
            /// Saves family details and posts a result string and a message to the dispatcher.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.job = this;
                completion._Exception = null;
                // Both strings start empty rather than null, so a failed call still raises the
                // event with empty strings.
                completion.mResult = string.Empty;
                completion.gMessage = string.Empty;
                try
                {
                    // ref passes the empty message in, so the local logic starts from an empty
                    // string it may overwrite.
                    if (owner.TwoTier)
                    {
                        // The message comes back by reference from the local logic and as the
                        // first out parameter from the remote call.
                        completion.mResult = new BLL.bllFamilyMaster(owner.CurrentUserObj).SetFamilyDetails(vFamilyParam, UserAction,
                            ref completion.gMessage);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateMasterClient();
                        // If the remote call throws before writing its out message, gMessage stays
                        // empty, and mResult stays empty as well.
                        completion.mResult = client.SetFamilyDetails(out completion.gMessage, vFamilyParam, UserAction);
                    }
                }
                catch (Exception e)
                {
                    // Kept so the handler receives the error together with the empty strings.
                    completion._Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.RaiseCompleted));
            }

            public class Completion
            {
                public SetFamilyDetailsJob job;
                public Exception _Exception;
                /// <summary>
                /// Result string of the save, empty when it failed.
                /// </summary>
                public string mResult;
                /// <summary>
                /// Message returned by the save, sent to the handler at index 1.
                /// </summary>
                public string gMessage;

                public void RaiseCompleted()
                {
                    // Two-element array: result string at index 0, message at index 1.
                    if (job.owner.SetFamilyDetailsCompleted != null)
                        job.owner.SetFamilyDetailsCompleted(job.owner, new SetFamilyDetailsCompletedEventArgs(new object[] {mResult, gMessage},
                            _Exception, false, job.userState));
                }
            }
        }

        private sealed partial class doo
        {
            /// <summary>
            /// Client reference; this part of doo declares only fields, a client, a main string and
            /// a caller token, and no code here reads them.
            /// </summary>
            public MasterServiceClient aqlz;
            public string tcMainstring;
            public object userState;
        }
    }
}
