/*
 * Runs DayToDayService operations for the DayToDayServiceClient and reports each outcome through
 * that client's matching ...Completed event. Each nested Call class takes its arguments from
 * fields the caller sets. Its Execute fills a fresh Completion with defaults, then branches on
 * Client.TwoTier: when true it calls a business-layer object built from Client.CurrentUserObj in
 * process, otherwise it calls the same operation on a new service client from
 * ServiceFactory.CreateDayToDayClient. An exception from either branch is caught and stored, not
 * thrown. Execute then queues Completion.Raise on the WPF application dispatcher, which hands
 * handlers a positional result array, the stored exception, a cancelled flag of false and the
 * caller's userState.
 */
namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Holds the inputs of one getCashBankEdit request. The caller fills every field before
        /// Execute runs. Client must be set, because both Execute and the Completion's Raise
        /// dereference it to reach TwoTier, CurrentUserObj and the event.
        /// </summary>
        private sealed class GetCashBankEditCall {
            public DayToDayServiceClient Client;
            
            public string vVoucherNO;
            
            public string Mode;
            
            public string tcFinyear;
            
            /// <summary>
            /// An opaque token passed back unchanged as the last argument of the event arguments,
            /// so a handler can match a result to the request that produced it. Nothing here reads
            /// or changes it.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Blocks the calling thread for the whole round trip, whether in process or over the
            /// service, and then queues Raise. Execute returns before Raise runs, because
            /// BeginInvoke only schedules the delegate.
            /// </summary>
            public void Execute() {
                DayToDayServiceClient.GetCashBankEditCall.Completion completion = new DayToDayServiceClient.GetCashBankEditCall.Completion();
                completion.Call = this;
                // The exception slot and result are cleared explicitly, so a successful call
                // reports a null exception and a failed one reports a null result.
                completion._Exception = null;
                completion.mResult = null;
                // The three outputs start as empty strings. If the call throws before writing
                // them, the event carries empty text rather than null.
                completion.vCBDetail = string.Empty;
                completion.ContraDetail = string.Empty;
                completion.CheckerMaker = string.Empty;
                try {
                    // TwoTier chooses the in-process business layer; false sends the request
                    // through a service client. Both branches must yield the same result and
                    // outputs so handlers cannot tell which ran.
                    if (this.Client.TwoTier) {
                        // The business-layer overload takes the three outputs by ref in the middle
                        // of its argument list, followed by an extra trailing empty string. Its
                        // writes land directly in the Completion fields.
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).getCashBankEdit(vVoucherNO, Mode, tcFinyear, ref completion.vCBDetail, ref completion.ContraDetail, ref completion.CheckerMaker, "");
                    }
                    else {
                        DayToDayService ldClient;
                         // A separate service client is created for this request. The ClientBase
                         // channel of the enclosing DayToDayServiceClient is not used by Execute.
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        // The service contract puts the three out parameters first and the voucher
                        // number, mode and financial year after them, which is the reverse of the
                        // business-layer order. Keep the two branches matched by name, not
                        // position.
                        completion.mResult = ldClient.getCashBankEdit(out completion.vCBDetail, out  completion.ContraDetail, out  completion.CheckerMaker, vVoucherNO, Mode, tcFinyear);
                    }
                }
                catch (System.Exception e) {
                    // Failures in either branch, including creating the service client, are kept
                    // for the event instead of propagating. Any outputs already written before the
                    // throw stay in the Completion and are sent with the exception.
                    completion._Exception = e;
                }
                // Raise runs later on the thread that owns the application dispatcher, so handlers
                // can touch WPF controls. This needs System.Windows.Application.Current to exist.
                // The line is outside the try, so an error here escapes Execute.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Carries one call's results from Execute to the dispatcher. It keeps a reference back
            /// to its Call to reach the client, the event and userState when Raise runs.
            /// </summary>
            internal sealed class Completion {
                public DayToDayServiceClient.GetCashBankEditCall Call;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// The main result. It stays null when the call fails.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public string vCBDetail;
                
                public string ContraDetail;
                
                public string CheckerMaker;
                
                /// <summary>
                /// If nothing has subscribed to getCashBankEditCompleted, the results and any
                /// exception are dropped with no trace.
                /// </summary>
                public void Raise() {
                    if ((this.Call.Client.getCashBankEditCompleted != null)) {
                        // The array is positional: result, cash-bank detail, contra detail,
                        // checker-maker. Reordering it changes which value sits at each index the
                        // event arguments receive. The client itself is the sender, and cancelled
                        // is always false here.
                        this.Call.Client.getCashBankEditCompleted(this.Call.Client, new getCashBankEditCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.vCBDetail,
                                        this.ContraDetail,
                                        this.CheckerMaker}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Looks up data for a single client code and reports one clsZipFile. The business-layer
        /// overload takes the code alone, while the service contract adds a second argument.
        /// </summary>
        private sealed class PersonalbalanceCall {
            public DayToDayServiceClient Client;
            
            public string vClientCode;
            
            public object userState;
            
            public void Execute() {
                // lnCloseBal is only a by-ref argument for the service branch. The Completion has
                // no field for it, so the event carries only mResult.
                int lnCloseBal;
                DayToDayServiceClient.PersonalbalanceCall.Completion completion = new DayToDayServiceClient.PersonalbalanceCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // A ref argument must be definitely assigned before the call, so the local starts
                // at zero even though the two-tier branch never touches it.
                lnCloseBal = 0;
                try {
                    if (this.Client.TwoTier) {
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).Personalbalance(vClientCode);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        // The service may overwrite lnCloseBal through the ref argument. That
                        // value ends when Execute returns, because nothing copies it onward.
                        completion.mResult = ldClient.Personalbalance(vClientCode, ref lnCloseBal);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.PersonalbalanceCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.PersonalbalanceCompleted != null)) {
                        // A one-element array holding the clsZipFile result, or null after a
                        // failure.
                        this.Call.Client.PersonalbalanceCompleted(this.Call.Client, new PersonalbalanceCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Submits one Model.CashBankParam to the cash-bank procedure and reports the string it
        /// returns. The parameter object is passed through as given, with no checks here.
        /// </summary>
        private sealed class CashBankProcedureCall {
            public DayToDayServiceClient Client;
            
            public Model.CashBankParam vCashBankParam;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.CashBankProcedureCall.Completion completion = new DayToDayServiceClient.CashBankProcedureCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                // mResult is a string here, so a failed call reports null, not empty text. This
                // differs from the pre-filled string outputs of GetCashBankEditCall.
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Uses the same bllCashBankPayDetails business class as the edit, balance
                        // and validation calls in this file, built fresh for each request from the
                        // current user object.
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).CashBankProcedure(vCashBankParam);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.CashBankProcedure(vCashBankParam);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.CashBankProcedureCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    // Handlers get the procedure's string as the only array element. They should
                    // check the exception argument before trusting it, since null may mean
                    // failure.
                    if ((this.Call.Client.CashBankProcedureCompleted != null)) {
                        this.Call.Client.CashBankProcedureCompleted(this.Call.Client, new CashBankProcedureCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Submits one Model.JournalParam to the journal procedure and reports its string result.
        /// It mirrors CashBankProcedureCall except for the parameter type and the method called.
        /// </summary>
        private sealed class JournalProcedureCall {
            public DayToDayServiceClient Client;
            
            public Model.JournalParam vJournalParam;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.JournalProcedureCall.Completion completion = new DayToDayServiceClient.JournalProcedureCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                // Null until a branch assigns it, and it stays null when either branch throws.
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Journal postings go through bllCashBankPayDetails in two-tier mode, the
                        // same class as the cash-bank operations, not a separate journal class.
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).JournalProcedure(vJournalParam);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.JournalProcedure(vJournalParam);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.JournalProcedureCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Call.Client.JournalProcedureCompleted != null)) {
                        // The sender is the proxy client, not this Call, so handlers cannot reach
                        // the submitted JournalParam except through userState.
                        this.Call.Client.JournalProcedureCompleted(this.Call.Client, new JournalProcedureCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Loads a journal voucher for editing. It takes voucher number, mode, invoice number and
        /// financial year, and returns a clsZipFile plus one detail string.
        /// </summary>
        private sealed class GetJournalEditCall {
            public DayToDayServiceClient Client;
            
            public string vVoucherNO;
            
            public string Mode;
            
            public string InvoiceNo;
            
            public string tcFinyear;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.GetJournalEditCall.Completion completion = new DayToDayServiceClient.GetJournalEditCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // The single detail output starts empty, so a failure still yields a non-null
                // second array element.
                completion.vJVDetail = string.Empty;
                try {
                    if (this.Client.TwoTier) {
                        // In process, the detail string comes back through a ref argument placed
                        // last, after the four inputs.
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).getJournalEdit(vVoucherNO, Mode, InvoiceNo, tcFinyear, ref completion.vJVDetail);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        // The service contract puts the out detail first and the four inputs after
                        // it. Keep the input order voucher, mode, invoice, year the same in both
                        // branches.
                        completion.mResult = ldClient.getJournalEdit(out completion.vJVDetail, vVoucherNO, Mode, InvoiceNo, tcFinyear);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.GetJournalEditCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string vJVDetail;
                
                public void Raise() {
                    if ((this.Call.Client.getJournalEditCompleted != null)) {
                        // The array order is result first, then journal detail. This matches the
                        // order of the Completion fields but is fixed only by this initializer.
                        this.Call.Client.getJournalEditCompleted(this.Call.Client, new getJournalEditCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.vJVDetail}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Validates a voucher client entry. It returns a string result, an updated message and
        /// three further strings: a code, account-bank detail and GST detail.
        /// </summary>
        private sealed class VoucherClientValidateCall {
            public DayToDayServiceClient Client;
            
            public string p_str;
            
            /// <summary>
            /// Both input and output. Because it lives on the Call rather than the Completion, the
            /// ref argument overwrites this field of the Call itself.
            /// </summary>
            public string p_msg;
            
            /// <summary>
            /// VouIncFirst, Mode, ApplyGST and ServiceSate are passed unchanged to both branches
            /// after the five message and output arguments.
            /// </summary>
            public bool VouIncFirst;
            
            public string Mode;
            
            public int ApplyGST;
            
            public string ServiceSate;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.VoucherClientValidateCall.Completion completion = new DayToDayServiceClient.VoucherClientValidateCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // Only the three outputs owned by the Completion are reset. p_msg keeps whatever
                // the caller set until a branch writes to it.
                completion.lcCode = string.Empty;
                completion.AccBankDet = string.Empty;
                completion.GSTDet = string.Empty;
                try {
                    if (this.Client.TwoTier) {
                        // Two-tier passes lcCode, AccBankDet and GSTDet by ref, so the business
                        // layer can read their empty starting values. The service branch passes
                        // them as out.
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).fnVoucherClientValidate(p_str, ref p_msg, ref completion.lcCode, ref completion.AccBankDet, ref completion.GSTDet, VouIncFirst, Mode, ApplyGST, ServiceSate);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        // Same argument order as the business-layer call, so the two branches
                        // differ only in ref versus out for the three detail strings.
                        completion.mResult = ldClient.fnVoucherClientValidate(p_str, ref p_msg, out completion.lcCode, out completion.AccBankDet, out completion.GSTDet, VouIncFirst, Mode, ApplyGST, ServiceSate);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.VoucherClientValidateCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public string lcCode;
                
                public string AccBankDet;
                
                public string GSTDet;
                
                public void Raise() {
                    if ((this.Call.Client.fnVoucherClientValidateCompleted != null)) {
                        // The second element is read through Call, not the Completion. If the
                        // caller passed "A" and the call rewrote p_msg to "B", handlers see "B".
                        // The array holds five elements: result, message, code, account-bank
                        // detail, GST detail.
                        this.Call.Client.fnVoucherClientValidateCompleted(this.Call.Client, new fnVoucherClientValidateCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.Call.p_msg,
                                        this.lcCode,
                                        this.AccBankDet,
                                        this.GSTDet}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Asks for the figure for one cash or bank code and reports it as a double.
        /// </summary>
        private sealed class ShowcashCall {
            public DayToDayServiceClient Client;
            
            public string tcCashbankcode;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.ShowcashCall.Completion completion = new DayToDayServiceClient.ShowcashCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                // mResult is a double, so it cannot be null. A failed call still reports 0, and
                // only the exception argument separates that from a genuine zero.
                completion.mResult = 0D;
                try {
                    if (this.Client.TwoTier) {
                        // The business method is spelled showCash and the service operation
                        // showcash. Searches for one name will miss the other branch.
                        completion.mResult = new BLL.bllCashBankPayDetails(Client.CurrentUserObj).showCash(tcCashbankcode);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.showcash(tcCashbankcode);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.ShowcashCall Call;
                
                public System.Exception _Exception;
                
                public double mResult;
                
                public void Raise() {
                    // The double is boxed into the result array. Handlers must unbox it as double,
                    // not as another numeric type.
                    if ((this.Call.Client.showcashCompleted != null)) {
                        this.Call.Client.showcashCompleted(this.Call.Client, new showcashCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Checks a client's ledger balance in the context of custodial POA requests. It passes the
        /// client code, a flag and an option type unchanged to either branch.
        /// </summary>
        private sealed class CheckLedgerBalanceCall {
            public DayToDayServiceClient Client;
            
            public string cClientCode;
            
            /// <summary>
            /// Sent as given. Whether the balance check is actually applied is decided by the
            /// called method, not here.
            /// </summary>
            public bool IsCheckLedgerBalance;
            
            public string cOptionType;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.CheckLedgerBalanceCall.Completion completion = new DayToDayServiceClient.CheckLedgerBalanceCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Unlike the cash-bank calls, the in-process branch uses
                        // bllCustodialTradesPOARequest from the Demat_Stock_Transfer business
                        // namespace.
                        completion.mResult = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(Client.CurrentUserObj).CheckLedgerBalance(cClientCode, IsCheckLedgerBalance, cOptionType);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.CheckLedgerBalance(cClientCode, IsCheckLedgerBalance, cOptionType);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.CheckLedgerBalanceCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.CheckLedgerBalanceCompleted != null)) {
                        // The clsZipFile result is the only array element, null after a failure.
                        this.Call.Client.CheckLedgerBalanceCompleted(this.Call.Client, new CheckLedgerBalanceCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Fetches non-POA blocked-fund data. It takes no arguments, so the Call carries only
        /// Client and userState.
        /// </summary>
        private sealed class GetNonPOABlockFundsCall {
            public DayToDayServiceClient Client;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.GetNonPOABlockFundsCall.Completion completion = new DayToDayServiceClient.GetNonPOABlockFundsCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Shares the bllCustodialTradesPOARequest business class with
                        // CheckLedgerBalanceCall. Each request builds its own instance from
                        // CurrentUserObj.
                        completion.mResult = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(Client.CurrentUserObj).GetNonPOABlockFunds();
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.GetNonPOABlockFunds();
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.GetNonPOABlockFundsCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // With no subscriber attached, this fetch runs to completion and its result is
                    // discarded.
                    if ((this.Call.Client.GetNonPOABlockFundsCompleted != null)) {
                        this.Call.Client.GetNonPOABlockFundsCompleted(this.Call.Client, new GetNonPOABlockFundsCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Reads footer details for one layout code through the liquidation business class, and
        /// reports a clsZipFile.
        /// </summary>
        private sealed class GetFooterDetailCall {
            public DayToDayServiceClient Client;
            
            public string lcLayoutCode;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.GetFooterDetailCall.Completion completion = new DayToDayServiceClient.GetFooterDetailCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The footer calls GetFooterDetail, SaveFooterDetail, UpdateFooterDetail,
                        // GetLayoutName and DeleteFooterDetail all use balLiquidation in two-tier
                        // mode.
                        completion.mResult = new BLL.balLiquidation(Client.CurrentUserObj).GetFooterDetail(lcLayoutCode);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.GetFooterDetail(lcLayoutCode);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.GetFooterDetailCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Handlers receive the footer data as the sole array element and the caller's
                    // userState unchanged.
                    if ((this.Call.Client.GetFooterDetailCompleted != null)) {
                        this.Call.Client.GetFooterDetailCompleted(this.Call.Client, new GetFooterDetailCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Saves footer details from one Model.Liquidation object and reports the string the save
        /// returns.
        /// </summary>
        private sealed class SaveFooterDetailCall {
            public DayToDayServiceClient Client;
            
            /// <summary>
            /// Passed by reference to the business layer in two-tier mode, so changes the business
            /// layer makes to the object are visible to the caller. The service branch sends it
            /// through the service client instead.
            /// </summary>
            public Model.Liquidation LiquidationSC;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.SaveFooterDetailCall.Completion completion = new DayToDayServiceClient.SaveFooterDetailCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                // A string result. Failure leaves it null, which handlers see alongside the
                // exception.
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        completion.mResult = new BLL.balLiquidation(Client.CurrentUserObj).SaveFooterDetail(LiquidationSC);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.SaveFooterDetail(LiquidationSC);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.SaveFooterDetailCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Call.Client.SaveFooterDetailCompleted != null)) {
                        this.Call.Client.SaveFooterDetailCompleted(this.Call.Client, new SaveFooterDetailCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Updates existing footer details from a Model.Liquidation object. It has the same shape
        /// as SaveFooterDetailCall, differing only in the operation called.
        /// </summary>
        private sealed class UpdateFooterDetailCall {
            public DayToDayServiceClient Client;
            
            public Model.Liquidation LiquidationSC;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.UpdateFooterDetailCall.Completion completion = new DayToDayServiceClient.UpdateFooterDetailCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Same business class and argument as the save call. Only the method name
                        // decides between insert and update.
                        completion.mResult = new BLL.balLiquidation(Client.CurrentUserObj).UpdateFooterDetail(LiquidationSC);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.UpdateFooterDetail(LiquidationSC);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.UpdateFooterDetailCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Call.Client.UpdateFooterDetailCompleted != null)) {
                        this.Call.Client.UpdateFooterDetailCompleted(this.Call.Client, new UpdateFooterDetailCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Lists layout names. It has no inputs beyond userState, and the result comes back as a
        /// clsZipFile.
        /// </summary>
        private sealed class GetLayoutNameCall {
            public DayToDayServiceClient Client;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.GetLayoutNameCall.Completion completion = new DayToDayServiceClient.GetLayoutNameCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Built from CurrentUserObj like the others, so the in-process lookup runs
                        // under the current user object even though no filter is passed.
                        completion.mResult = new BLL.balLiquidation(Client.CurrentUserObj).GetLayoutName();
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.GetLayoutName();
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.GetLayoutNameCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.GetLayoutNameCompleted != null)) {
                        this.Call.Client.GetLayoutNameCompleted(this.Call.Client, new GetLayoutNameCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Deletes the footer details of one layout code and reports the returned string.
        /// </summary>
        private sealed class DeleteFooterDetailCall {
            public DayToDayServiceClient Client;
            
            public string lcLayoutCode;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.DeleteFooterDetailCall.Completion completion = new DayToDayServiceClient.DeleteFooterDetailCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The layout code is passed unchanged. Empty or unknown codes are left to
                        // the business layer or service to handle.
                        completion.mResult = new BLL.balLiquidation(Client.CurrentUserObj).DeleteFooterDetail(lcLayoutCode);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.DeleteFooterDetail(lcLayoutCode);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.DeleteFooterDetailCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Call.Client.DeleteFooterDetailCompleted != null)) {
                        this.Call.Client.DeleteFooterDetailCompleted(this.Call.Client, new DeleteFooterDetailCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Loads beneficiary-charge data for one option name and reports a clsZipFile.
        /// </summary>
        private sealed class FillBeneficaryChargesCall {
            public DayToDayServiceClient Client;
            
            public string pOptionName;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.FillBeneficaryChargesCall.Completion completion = new DayToDayServiceClient.FillBeneficaryChargesCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The business method is bllBenChargesFill while the service operation is
                        // FillBeneficaryCharges. The two branches call differently named methods
                        // for one operation.
                        completion.mResult = new BLL.bllBeneficaryCharges(Client.CurrentUserObj).bllBenChargesFill(pOptionName);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.FillBeneficaryCharges(pOptionName);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.FillBeneficaryChargesCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.FillBeneficaryChargesCompleted != null)) {
                        this.Call.Client.FillBeneficaryChargesCompleted(this.Call.Client, new FillBeneficaryChargesCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Looks up book type codes for an exchange code and firm number through the
        /// beneficiary-charges business class.
        /// </summary>
        private sealed class BookTypeCodeCall {
            public DayToDayServiceClient Client;
            
            public string ExchCode;
            
            public string FirmNumber;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.BookTypeCodeCall.Completion completion = new DayToDayServiceClient.BookTypeCodeCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Exchange code comes first and firm number second in both branches. Both
                        // are strings, so swapping them would still compile.
                        completion.mResult = new BLL.bllBeneficaryCharges(Client.CurrentUserObj).BookTypeCode(ExchCode, FirmNumber);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.BookTypeCode(ExchCode, FirmNumber);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.BookTypeCodeCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.BookTypeCodeCompleted != null)) {
                        this.Call.Client.BookTypeCodeCompleted(this.Call.Client, new BookTypeCodeCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Retrieves no-delivery marking data for a combined exchange, book type and settlement
        /// value, a selection number, an option name and a transaction date.
        /// </summary>
        private sealed class NoDeliveryInfoCall {
            public DayToDayServiceClient Client;
            
            public string ExchBookTypeSettle;
            
            public int tnAngleSelection;
            
            public string tcOptionName;
            
            /// <summary>
            /// A DateTime value, copied into the Call when the caller sets it and passed as is to
            /// either branch.
            /// </summary>
            public System.DateTime vTransactionDate;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.NoDeliveryInfoCall.Completion completion = new DayToDayServiceClient.NoDeliveryInfoCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // In process the operation is NoDelGridData on bllNoDeliveryMarking. Over
                        // the service it is NoDeliveryInfo, with the same four arguments in the
                        // same order.
                        completion.mResult = new BLL.bllNoDeliveryMarking(Client.CurrentUserObj).NoDelGridData(ExchBookTypeSettle, tnAngleSelection, tcOptionName, vTransactionDate);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.NoDeliveryInfo(ExchBookTypeSettle, tnAngleSelection, tcOptionName, vTransactionDate);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.NoDeliveryInfoCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.NoDeliveryInfoCompleted != null)) {
                        this.Call.Client.NoDeliveryInfoCompleted(this.Call.Client, new NoDeliveryInfoCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Applies no-delivery marking changes given as one string plus an option name, and reports
        /// the string result.
        /// </summary>
        private sealed class UpdateDelMarkingCall {
            public DayToDayServiceClient Client;
            
            public string NoDelivery;
            
            public string tcOptionName;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.UpdateDelMarkingCall.Completion completion = new DayToDayServiceClient.UpdateDelMarkingCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The business method UpdateDelMark and the service operation
                        // UpdateDelMarking take the same two strings in the same order.
                        completion.mResult = new BLL.bllNoDeliveryMarking(Client.CurrentUserObj).UpdateDelMark(NoDelivery, tcOptionName);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.UpdateDelMarking(NoDelivery, tcOptionName);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.UpdateDelMarkingCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Call.Client.UpdateDelMarkingCompleted != null)) {
                        this.Call.Client.UpdateDelMarkingCompleted(this.Call.Client, new UpdateDelMarkingCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Fetches a client list table for the transaction-deletion screen, filtered by cash and
        /// F&amp;O strings, a caller tag and a filter.
        /// </summary>
        private sealed class GetCllistTableCall {
            public DayToDayServiceClient Client;
            
            public string tcCashstring;
            
            public string tcFostring;
            
            public string CalledFrom;
            
            public string lcFilter;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.GetCllistTableCall.Completion completion = new DayToDayServiceClient.GetCllistTableCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Two-tier uses bllTransactionDeletion.getClientlisttable. This call,
                        // GetTranasactionDataCall and SetDeleteTransactionCall share that business
                        // class.
                        completion.mResult = new BLL.bllTransactionDeletion(Client.CurrentUserObj).getClientlisttable(tcCashstring, tcFostring, CalledFrom, lcFilter);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        // All four strings go through in the same order as in the business call.
                        // CalledFrom and lcFilter are not inspected here.
                        completion.mResult = ldClient.GetCllistTable(tcCashstring, tcFostring, CalledFrom, lcFilter);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.GetCllistTableCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.GetCllistTableCompleted != null)) {
                        this.Call.Client.GetCllistTableCompleted(this.Call.Client, new GetCllistTableCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Loads transactions for deletion using eleven filters: settlement, client, scrip, marker,
        /// type, exclusion, lock status and trade source values plus a start date.
        /// </summary>
        private sealed class GetTranasactionDataCall {
            public DayToDayServiceClient Client;
            
            public string Cashsettlementfilter;
            
            public string Fosettlementfilter;
            
            public System.DateTime tdStartdate;
            
            public string Clientfilter;
            
            public string Scripfilter;
            
            public int tnInstitutionalmarker;
            
            public string Transactiontype;
            
            public string Excashsettlementfilter;
            
            public string ExFosettlementfilter;
            
            public string tchecklockstatus;
            
            public string tcTradesource;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.GetTranasactionDataCall.Completion completion = new DayToDayServiceClient.GetTranasactionDataCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Both branches take the eleven filters in identical order. Since eight of
                        // them are strings, a swapped pair compiles silently and only changes the
                        // query result.
                        completion.mResult = new BLL.bllTransactionDeletion(Client.CurrentUserObj).getTransactionData(Cashsettlementfilter, Fosettlementfilter, tdStartdate, Clientfilter, Scripfilter, tnInstitutionalmarker, Transactiontype, Excashsettlementfilter, ExFosettlementfilter, tchecklockstatus, tcTradesource);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        // The service operation name GetTranasactionData is used as spelled here
                        // and in the event name, so renaming one side breaks the match.
                        completion.mResult = ldClient.GetTranasactionData(Cashsettlementfilter, Fosettlementfilter, tdStartdate, Clientfilter, Scripfilter, tnInstitutionalmarker, Transactiontype, Excashsettlementfilter, ExFosettlementfilter, tchecklockstatus, tcTradesource);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.GetTranasactionDataCall Call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Call.Client.GetTranasactionDataCompleted != null)) {
                        this.Call.Client.GetTranasactionDataCompleted(this.Call.Client, new GetTranasactionDataCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Deletes transactions named by a file-name string and reports the returned string.
        /// </summary>
        private sealed class SetDeleteTransactionCall {
            public DayToDayServiceClient Client;
            
            public string lcFileName;
            
            public object userState;
            
            public void Execute() {
                DayToDayServiceClient.SetDeleteTransactionCall.Completion completion = new DayToDayServiceClient.SetDeleteTransactionCall.Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // In process the method is setDelteFileName; over the service it is
                        // SetDeleteTransaction. Both take only lcFileName.
                        completion.mResult = new BLL.bllTransactionDeletion(Client.CurrentUserObj).setDelteFileName(lcFileName);
                    }
                    else {
                        DayToDayService ldClient;
                         ldClient = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = ldClient.SetDeleteTransaction(lcFileName);
                    }
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DayToDayServiceClient.SetDeleteTransactionCall Call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    // As with every Raise in this file, the event fires at most once per Execute,
                    // on the dispatcher thread, with cancelled set to false.
                    if ((this.Call.Client.SetDeleteTransactionCompleted != null)) {
                        this.Call.Client.SetDeleteTransactionCompleted(this.Call.Client, new SetDeleteTransactionCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Call.userState));
                    }
                }
            }
        }
    }
}
