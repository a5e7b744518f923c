namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient {
        
        private sealed partial class gui {
            
            /// <summary>
            /// Delivers the outcome of the exchange security code request to the subscribers of the
            /// owner's handler. It is built the same way as the per-operation Completion classes
            /// below, but it reads the handler and the user state through owner instead of through
            /// a state object.
            /// </summary>
            internal sealed class Completion {
                public SystemSupportServiceClient.gui owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // The handler is checked for null so that a request made with no subscriber
                    // attached ends quietly on the UI thread instead of throwing a
                    // NullReferenceException there.
                    if (this.owner.awxg.aebb != null) {
                        // The results array holds exactly one element, at index 0, which is the
                        // value the generated event args class hands back to handlers. Cancelled
                        // is always false because no path here cancels the request.
                        this.owner.awxg.aebb(this.owner.awxg, new getExchangeSecurityCodeCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the arguments of one portfolio transfer request from the calling thread to the
        /// worker that runs it. Set every field before Run starts, because Run reads them on
        /// another thread.
        /// </summary>
        private sealed class MyportfoliotransferState {
            public SystemSupportServiceClient client;
            public int tnTrfsettlement;
            public int tnOnlyPortclient;
            public string tcExportcriteria;
            public string tcExchangecode;
            public string tcMethod;
            public int tnInternalcodecompare;
            public bool tlOnlyFile;
            public object userState;
            
            /// <summary>
            /// Runs one request on the current worker thread. It never lets an exception escape: a
            /// failure is stored in the completion and reported through the completed event, so
            /// callers learn the outcome only by subscribing to that event. Any exception left
            /// unhandled on a thread-pool thread would end the whole process.
            /// </summary>
            public void Run() {
                // The completion is created before the try block so that the catch block can still
                // record the failure in it. It also keeps its default null result when the call
                // throws, which means handlers see a null Result together with a non-null Error.
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // In two-tier mode the business logic runs in this process under the current
                    // user. Otherwise the request goes to the remote service. Both branches must
                    // return the same result type, so handlers cannot tell which path served the
                    // call.
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // A new service client is created for every request instead of sharing
                        // this client. A shared client could be faulted or busy while other
                        // background calls are in flight.
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.Myportfoliotransfer(this.tnTrfsettlement, this.tnOnlyPortclient, this.tcExportcriteria, this.tcExchangecode, this.tcMethod, this.tnInternalcodecompare, this.tlOnlyFile);
                    }
                }
                catch (System.Exception ex) {
                    // Every exception type is caught on purpose, including service and
                    // communication faults. The caller then always gets exactly one completed
                    // event, whether the call succeeded or failed.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the WPF UI thread and returns at once. Handlers may
                // therefore touch controls directly, and the worker does not wait for them to
                // finish. This line needs a running WPF Application, because Application.Current
                // is read here.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Holds the result or the failure of one request until the dispatcher runs Raise on
            /// the UI thread.
            /// </summary>
            internal sealed class Completion {
                public SystemSupportServiceClient.MyportfoliotransferState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // When no handler is attached, the outcome is dropped, and the stored
                    // exception goes with it.
                    if (this.state.client.aebc != null) {
                        // The userState passed to the event is the token the caller supplied when
                        // it started the request. Callers use it to match this completion to their
                        // own request when several requests are outstanding.
                        this.state.client.aebc(this.state.client, new MyportfoliotransferCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the date filter for the user report. ChkDate is passed through unchanged
        /// alongside the date range, and its meaning is decided by the business layer or the
        /// service.
        /// </summary>
        private sealed class UserReportDeatailsState {
            public SystemSupportServiceClient client;
            public string ChkDate;
            public System.DateTime DtFrom;
            public System.DateTime DtTo;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, in the same way as
            /// the portfolio transfer request above.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.UserReportDeatails(this.ChkDate, this.DtFrom, this.DtTo);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The completed event is raised on the UI thread, after the worker has finished
                // with the result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.UserReportDeatailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebd != null) {
                        this.state.client.aebd(this.state.client, new UserReportDeatailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// This request takes no arguments, so the only field besides the client is the caller's
        /// state token.
        /// </summary>
        private sealed class GroupProfileReportDetailsState {
            public SystemSupportServiceClient client;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.GroupProfileReportDetails();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.GroupProfileReportDetailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebe != null) {
                        this.state.client.aebe(this.state.client, new GroupProfileReportDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the same flag and date range as the user report request, but sends them to the
        /// audit profile operation.
        /// </summary>
        private sealed class AuditProfileDetailsState {
            public SystemSupportServiceClient client;
            public string ChkDate;
            public System.DateTime DtFrom;
            public System.DateTime DtTo;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.AuditProfileDetails(this.ChkDate, this.DtFrom, this.DtTo);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.AuditProfileDetailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebf != null) {
                        this.state.client.aebf(this.state.client, new AuditProfileDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the flag and date range for the user audit report. The fields are passed
        /// straight to the business layer or the service.
        /// </summary>
        private sealed class UserAuditRepDeatailsState {
            public SystemSupportServiceClient client;
            public string ChkDate;
            public System.DateTime DtFrom;
            public System.DateTime DtTo;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.UserAuditRepDeatails(this.ChkDate, this.DtFrom, this.DtTo);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.UserAuditRepDeatailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebg != null) {
                        this.state.client.aebg(this.state.client, new UserAuditRepDeatailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the flag and date range for the group audit report.
        /// </summary>
        private sealed class GroupAuditRepDetailsState {
            public SystemSupportServiceClient client;
            public string ChkDate;
            public System.DateTime DtFrom;
            public System.DateTime DtTo;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.GroupAuditRepDetails(this.ChkDate, this.DtFrom, this.DtTo);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.GroupAuditRepDetailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebh != null) {
                        this.state.client.aebh(this.state.client, new GroupAuditRepDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the flag and date range for the user login report.
        /// </summary>
        private sealed class UserLoginRepDetailsState {
            public SystemSupportServiceClient client;
            public string ChkDate;
            public System.DateTime DtFrom;
            public System.DateTime DtTo;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.UserLoginRepDetails(this.ChkDate, this.DtFrom, this.DtTo);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.UserLoginRepDetailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebi != null) {
                        this.state.client.aebi(this.state.client, new UserLoginRepDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the arguments of one client code change: the data session, the exchange, the
        /// normal and odd-lot book types and settlements, and two integer flags. The arguments are
        /// positional, and the business-layer call and the service call take them in the same
        /// order.
        /// </summary>
        private sealed class ClientcodechangeState {
            public SystemSupportServiceClient client;
            public int tnDatasessionid;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdTransactiondate;
            public string tcBooktype;
            public string tcExchangeOperation;
            public string tcOddlotbooktypecode;
            public string tcOddlotBooktype;
            public int tnOddlotSettlement;
            public int tnIgnoreInstitution;
            public int tnFamilyinstmovement;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.Clientcodechange(this.tnDatasessionid, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdTransactiondate, this.tcBooktype, this.tcExchangeOperation, this.tcOddlotbooktypecode, this.tcOddlotBooktype, this.tnOddlotSettlement, this.tnIgnoreInstitution, this.tnFamilyinstmovement);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.ClientcodechangeState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebj != null) {
                        this.state.client.aebj(this.state.client, new ClientcodechangeCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the arguments of a client code change export. The fields prefixed with N hold
        /// the target exchange, book types and settlements, kept separate from the source values
        /// with the same names. On completion the operation also returns a file name in addition to
        /// the zip result.
        /// </summary>
        private sealed class ClientcodechangeexportState {
            public SystemSupportServiceClient client;
            public int tnDatasessionid;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdTransactiondate;
            public string tcFilepath;
            public string tcBooktype;
            public string tcExchangeOperation;
            public string tcOddlotbooktypecode;
            public string tcOddlotBooktype;
            public int tnOddlotSettlement;
            public int tnIgnoreInstitution;
            public int tnFamilyinstmovement;
            public string tcClichnXmlfile;
            public string tcNExchangecode;
            public string tcNBooktypecode;
            public string tcNBooktype;
            public int tnNSettlement;
            public string tcNOddlotbooktypecode;
            public string tcNOddlotBooktype;
            public int tnNOddlotSettlement;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                // The field is given a value before the call because the business-layer overload
                // takes it by ref, and C# requires a ref argument to be definitely assigned. If
                // either call throws before setting it, handlers receive this empty string.
                completion.tcClientcodeFiletoimport = string.Empty;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        // The service proxy returns the same file name as an out parameter placed
                        // first. The two calls therefore differ in where that argument goes, even
                        // though the values that follow are in the same order.
                        completion.mResult = proxy.Clientcodechangeexport(out completion.tcClientcodeFiletoimport, this.tnDatasessionid, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdTransactiondate, this.tcFilepath, this.tcBooktype, this.tcExchangeOperation, this.tcOddlotbooktypecode, this.tcOddlotBooktype, this.tnOddlotSettlement, this.tnIgnoreInstitution, this.tnFamilyinstmovement, this.tcClichnXmlfile, this.tcNExchangecode, this.tcNBooktypecode, this.tcNBooktype, this.tnNSettlement, this.tcNOddlotbooktypecode, this.tcNOddlotBooktype, this.tnNOddlotSettlement);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.ClientcodechangeexportState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Sent to handlers as the second element of the results array, after the zip
                /// result. The generated event args read it from index 1, so the order of that
                /// array must not change.
                /// </summary>
                public string tcClientcodeFiletoimport;
                
                public void Raise() {
                    if (this.state.client.aebk != null) {
                        this.state.client.aebk(this.state.client, new ClientcodechangeexportCompletedEventArgs(new object[] { this.mResult, this.tcClientcodeFiletoimport }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the arguments of a trade deals request: the source trade file and the exchange
        /// trade file, the form type, a format flag, the T1 book types and settlements, and a
        /// mismatch flag. The arguments are positional and match the order of both calls below.
        /// </summary>
        private sealed class CpdealsState {
            public SystemSupportServiceClient client;
            public int tnDatasessionid;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdTransactiondate;
            public string tcTradefile;
            public int tnTerminalfile;
            public string tcBooktype;
            public string tcExchangeOperation;
            public string tcOddlotbooktypecode;
            public string tcOddlotBooktype;
            public int tnOddlotSettlement;
            public Model.FormTypeName _FormTypeName;
            public int tnNewformat;
            public string tcExTradefile;
            public string tcT1booktypecode;
            public int tnT1Settlement;
            public string tcOddlotT1booktypecode;
            public int tnT1OddlotSettlement;
            public int tnCPMismatch;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.Cpdeals(this.tnDatasessionid, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdTransactiondate, this.tcTradefile, this.tnTerminalfile, this.tcBooktype, this.tcExchangeOperation, this.tcOddlotbooktypecode, this.tcOddlotBooktype, this.tnOddlotSettlement, this._FormTypeName, this.tnNewformat, this.tcExTradefile, this.tcT1booktypecode, this.tnT1Settlement, this.tcOddlotT1booktypecode, this.tnT1OddlotSettlement, this.tnCPMismatch);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.CpdealsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebl != null) {
                        this.state.client.aebl(this.state.client, new CpdealsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the confirmation password for an expired-password update. The value is held in
        /// this object until the worker finishes.
        /// </summary>
        private sealed class UpdatePasswordExpiredState {
            public SystemSupportServiceClient client;
            public string cConfirmPassword;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.UpdatePasswordExpired(this.cConfirmPassword);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.UpdatePasswordExpiredState state;
                public System.Exception _Exception;
                /// <summary>
                /// This operation returns a string rather than a zip result. On failure it stays
                /// null.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (this.state.client.aebm != null) {
                        this.state.client.aebm(this.state.client, new UpdatePasswordExpiredCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Takes no arguments. The login details are looked up for the current user.
        /// </summary>
        private sealed class GetUserLoginDetailsState {
            public SystemSupportServiceClient client;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.GetUserLoginDetails();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.GetUserLoginDetailsState state;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if (this.state.client.aebn != null) {
                        this.state.client.aebn(this.state.client, new GetUserLoginDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Takes no arguments and returns the disclaimer text as a string.
        /// </summary>
        private sealed class GetDisclaimerState {
            public SystemSupportServiceClient client;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.getDisclaimer();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.GetDisclaimerState state;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if (this.state.client.aebo != null) {
                        this.state.client.aebo(this.state.client, new getDisclaimerCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a transaction date and an option string for the span margin details lookup.
        /// </summary>
        private sealed class GetTransactiondateDetailsState {
            public SystemSupportServiceClient client;
            public System.DateTime tdTransactiondate;
            public string Option;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.getTransactiondateDetails(this.tdTransactiondate, this.Option);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.GetTransactiondateDetailsState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebp != null) {
                        this.state.client.aebp(this.state.client, new getTransactiondateDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the span margin rows to import and the transaction date they belong to. The list
        /// is referenced, not copied, so the caller must not change it while the request runs.
        /// </summary>
        private sealed class ImportspanexchangemarginState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExchSpn;
            public System.DateTime tdTransactiondate;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // The remote path sends only the list and the date to the service.
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.Importspanexchangemargin(this.lstExchSpn, this.tdTransactiondate);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.ImportspanexchangemarginState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebq != null) {
                        this.state.client.aebq(this.state.client, new ImportspanexchangemarginCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the settlement rows for odd-lot conversion. The list is shared with the caller,
        /// so the caller must not change it until the completed event fires.
        /// </summary>
        private sealed class OddLotconversionState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<Model.getSettlementMaster> Param;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.OddLotconversion(this.Param);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.OddLotconversionState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebr != null) {
                        this.state.client.aebr(this.state.client, new OddLotconversionCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the settlement rows and a file name for saving an odd-lot conversion. The list
        /// is shared with the caller and must not be changed until the request completes.
        /// </summary>
        private sealed class SaveOddlotconversionState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<Model.getSettlementMaster> SaveParam;
            public string FileName;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.SaveOddlotconversion(this.SaveParam, this.FileName);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.SaveOddlotconversionState state;
                public System.Exception _Exception;
                /// <summary>
                /// This operation returns a list of zip results, one collection per call. On
                /// failure it stays null.
                /// </summary>
                public System.Collections.Generic.List<Model.clsZipFile> mResult;
                
                public void Raise() {
                    if (this.state.client.aebs != null) {
                        this.state.client.aebs(this.state.client, new SaveOddlotconversionCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a transaction date and an option name for the import exchange date lookup, which
        /// is handled by the import exchange business class.
        /// </summary>
        private sealed class GetImportExchangeTransdateState {
            public SystemSupportServiceClient client;
            public System.DateTime tdTransactiondate;
            public string OptionName;
            public object userState;
            
            /// <summary>
            /// Runs the request and always queues exactly one completed event, whether the call
            /// succeeds or throws.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = proxy.getImportExchangeTransdate(this.tdTransactiondate, this.OptionName);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SystemSupportServiceClient.GetImportExchangeTransdateState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.state.client.aebt != null) {
                        this.state.client.aebt(this.state.client, new getImportExchangeTransdateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.state.userState));
                    }
                }
            }
        }
    }
}
