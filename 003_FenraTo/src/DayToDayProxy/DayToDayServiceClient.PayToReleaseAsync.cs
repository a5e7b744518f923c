/*
 * Runs each day-to-day operation either in process or through a separate service client, and
 * reports the outcome as an event on the WPF dispatcher thread. Every nested Call class holds the
 * arguments of one operation, the owning client and an opaque userState. Its Run method chooses
 * the path from Owner.TwoTier: when it is true, Run calls a BLL object built with
 * Owner.CurrentUserObj; when it is false, it calls a new client from
 * ServiceFactory.CreateDayToDayClient. Run catches any exception, stores the result or the
 * exception in a nested Completion, and queues Completion.Raise on Application.Current.Dispatcher.
 * Handlers of the matching Owner ...Completed event therefore run on the dispatcher thread, not on
 * the thread that called Run. Fields must be filled before Run, because Run reads them only when
 * it makes the call.
 */
using System;
using System.ServiceModel;
using System.Collections.Generic;
using System.Windows;
using Model;

namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        /// <summary>
        /// Holds the arguments for Paytoreleasenormal. Each field from tcBackend through
        /// tnExcludeSebimtfledgerbalance is passed positionally, in declaration order, on both
        /// paths in Run. Adding, removing or reordering a parameter means changing this field list
        /// and both call sites together, or values land in the wrong slot; several neighbouring int
        /// and double fields would still compile if swapped.
        /// </summary>
        private sealed class PaytoreleasenormalCall {
            /// <summary>
            /// Supplies TwoTier, CurrentUserObj and the PaytoreleasenormalCompleted event; Run and
            /// Raise both dereference it, so it must be set before Run.
            /// </summary>
            public DayToDayServiceClient Owner;
            public string tcBackend;
            public int tnDatasessionid;
            public string tcDbfalias;
            /// <summary>
            /// Doubles such as this one are forwarded as given; no range or rounding is applied
            /// here.
            /// </summary>
            public double tnHaircut;
            public DateTime tdStartdate;
            public double tnlosspercentage;
            public double tnProfitpercentage;
            public int tnExcludevb;
            public int tnAngleselection;
            public DateTime tdCashpayindate;
            public DateTime tdFopayindate;
            public string tcMainstring;
            public string tcSubstring;
            public bool tlCategoryclient;
            public int tnIgnorespan;
            public int tnClearbalance;
            public double tnOssalesper;
            public int tnClearStocks;
            public string tcFirmFilter;
            public string tcExchangeFilter;
            public string tcDatacriteria;
            public string tcFirmnumber;
            public int tnBalancemargin;
            public int tnProductgroup;
            public int tnLoginfirm;
            public string tcSeries;
            public int tnClitypeusd;
            public int tnProdtypeusd;
            public int tnBdrcodeusd;
            public int tnClicatusd;
            public int tnChargeInterest;
            public int tnCreditInterest;
            public DateTime tdIntstartdate;
            public DateTime tdIntenddate;
            public int tnExcludefo;
            public int tnSetoff;
            public string tcExchangecode;
            public double tnChargeabove;
            public int tnIncludemargin;
            public DateTime tdCommoditydate;
            public string tcComFirmnumber;
            public double tnSchemeper;
            public int tnDelayedpaycharges;
            public int tnDpcharges;
            public DateTime tdDpstartdate;
            public DateTime tdDpenddate;
            public double tnBentopoolcharge;
            public double tnIntercharge;
            public double tnOffmarket;
            public DateTime tdMarketdate;
            public int tnInpercentage;
            public int tnBothside;
            public int tnPerscriponlyonce;
            public string tcDematfilter;
            public int tnIgnoremaxlogic;
            public int tnRtgsgeneratechequeno;
            public string tcRtgsseries;
            public int tnExcludepoa;
            /// <summary>
            /// The two bank lists are handed to the call as List instances. On the in-process path
            /// the BLL receives the very objects the caller filled, so any change it makes to them
            /// is visible to the caller afterwards.
            /// </summary>
            public List<DefaultBankDetails> loDefBank;
            public List<DefaultBankDetails> loTrsBank;
            /// <summary>
            /// File name string forwarded unchanged, between the bank lists and the remaining int
            /// flags.
            /// </summary>
            public string CsvFileName;
            public int tnOnlyIntraday;
            public int tnSpanchargecode;
            public int tnFuturereceipt;
            public int tnExcludeSuspendedscrip;
            public DateTime tdSpandate;
            public int tnIgnorePoabenefitflag;
            public int tnTransfermodeclearance;
            public int tnIgnoreAdhoc;
            public int tnIgnorecusaaccount;
            public int tnage;
            public int tnIgnoreNriclient;
            public int tnIgnorePOAValuation;
            public int tnDeducttodayqty;
            public DateTime tdPoadate;
            public int tnIgnoreCashVarmargin;
            public int tnIgnoreFundedstocks;
            public int tnExcludeSebimtfledgerbalance;
            /// <summary>
            /// Opaque value that Run never reads; Raise puts it into the completed event args, so a
            /// handler can tell concurrent requests apart.
            /// </summary>
            public object userState;

            /// <summary>
            /// Executes the operation synchronously on whichever thread calls it, then hands the
            /// outcome to the dispatcher. It returns as soon as BeginInvoke has queued Raise,
            /// without waiting for any handler.
            /// </summary>
            public void Run() {
                // The result and the exception start as null. If the call throws, mResult stays
                // null and only _Exception is set; a call that returns null without throwing
                // leaves both null.
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // TwoTier true keeps the business layer in this process. A new
                    // bllPaymentDeterminationReport is built for this call from the owner's
                    // current user object, read when Run executes rather than when the fields were
                    // filled, and no service client is created on this path.
                    if (Owner.TwoTier) {
                        completion.mResult = new BLL.bllPaymentDeterminationReport(Owner.CurrentUserObj).Paytoreleasenormal(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnRtgsgeneratechequeno, tcRtgsseries, tnExcludepoa, loDefBank, loTrsBank, CsvFileName, tnOnlyIntraday, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnoreAdhoc, tnIgnorecusaaccount, tnage, tnIgnoreNriclient, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreCashVarmargin, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                    } else {
                        // The remote path asks ServiceFactory for a new client instead of calling
                        // through Owner, then makes a blocking Paytoreleasenormal call on it that
                        // returns a clsZipFile.
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = client.Paytoreleasenormal(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnRtgsgeneratechequeno, tcRtgsseries, tnExcludepoa, loDefBank, loTrsBank, CsvFileName, tnOnlyIntraday, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnoreAdhoc, tnIgnorecusaaccount, tnage, tnIgnoreNriclient, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreCashVarmargin, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                    }
                } catch (Exception ex) {
                    // Any failure is kept for the event instead of escaping Run, including one
                    // thrown while building the BLL object or creating the client.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the application's dispatcher, so event handlers run
                // on that thread and may touch UI elements. The event is raised after Run has
                // returned, in the order the dispatcher processes its queue.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Carries one finished call to the dispatcher. It keeps a link back to the call object
            /// so that Raise can reach Owner and userState.
            /// </summary>
            internal sealed class Completion {
                public PaytoreleasenormalCall Call;
                public Exception _Exception;
                /// <summary>
                /// clsZipFile is what Paytoreleasenormal returns on both paths.
                /// </summary>
                public clsZipFile mResult;

                /// <summary>
                /// Runs on the dispatcher thread. With no subscriber, the result and any exception
                /// are discarded without notice. Otherwise the handler gets the owner as sender and
                /// args built from a one-element result array, the stored exception, the constant
                /// false and the caller's userState.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.PaytoreleasenormalCompleted != null)) {
                        Call.Owner.PaytoreleasenormalCompleted(Call.Owner, new PaytoreleasenormalCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Holds the arguments for Paytoreleasesave and follows the same Run and Completion flow as
        /// PaytoreleasenormalCall. It uses the same bllPaymentDeterminationReport class in process
        /// and returns a clsZipFile. Fields are passed in declaration order on both paths.
        /// </summary>
        private sealed class PaytoreleasesaveCall {
            public DayToDayServiceClient Owner;
            public string tcPayxmlfile;
            public string tcExchangecode;
            public DateTime tdVoucherdate;
            /// <summary>
            /// The four narration lines travel as separate strings; nothing here joins, trims or
            /// checks them.
            /// </summary>
            public string tcNarrationline1;
            public string tcNarrationline2;
            public string tcNarrationline3;
            public string tcNarrationline4;
            /// <summary>
            /// Int flag forwarded as is, alongside tnUseCommonsequence and tnPurpose.
            /// </summary>
            public int tnRtgsgeneratechequeno;
            public int tnUseCommonsequence;
            public int tnPurpose;
            /// <summary>
            /// The only bool among this call's flags; it is passed through unchanged as the last
            /// argument.
            /// </summary>
            public bool lbFiltered;
            public object userState;

            /// <summary>
            /// Same sequence as the other Run methods: call in process or remotely, capture any
            /// exception, then queue Raise.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // Builds a fresh BLL object for this call, so no state carries over from a
                        // previous Paytoreleasenormal or Paytoreleasesave run on the in-process
                        // path.
                        completion.mResult = new BLL.bllPaymentDeterminationReport(Owner.CurrentUserObj).Paytoreleasesave(tcPayxmlfile, tcExchangecode, tdVoucherdate, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnRtgsgeneratechequeno, tnUseCommonsequence, tnPurpose, lbFiltered);
                    } else {
                        // A separate client per call, as in every remote branch here.
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = client.Paytoreleasesave(tcPayxmlfile, tcExchangecode, tdVoucherdate, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnRtgsgeneratechequeno, tnUseCommonsequence, tnPurpose, lbFiltered);
                    }
                } catch (Exception ex) {
                    // Captured, not rethrown; the handler decides what to do with it.
                    completion._Exception = ex;
                }
                // Hands the outcome to the dispatcher thread.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Same shape as the other Completion classes, with a clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public PaytoreleasesaveCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// PaytoreleasesaveCompleted args carry a single result; this operation returns no
                /// extra values.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.PaytoreleasesaveCompleted != null)) {
                        Call.Owner.PaytoreleasesaveCompleted(Call.Owner, new PaytoreleasesaveCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Sends one list of DefaultBankDetails to getPayDetLastChqNo and gets back a clsZipFile.
        /// The list is read when Run executes, so edits made to it before then are what the call
        /// sees.
        /// </summary>
        private sealed class PayDetLastChqNoCall {
            public DayToDayServiceClient Owner;
            public List<DefaultBankDetails> listBank;
            public object userState;

            /// <summary>
            /// Same flow as the calls above.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process this also goes through bllPaymentDeterminationReport, like
                        // the two pay calls.
                        completion.mResult = new BLL.bllPaymentDeterminationReport(Owner.CurrentUserObj).getPayDetLastChqNo(listBank);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote equivalent, with the same single argument.
                        completion.mResult = client.getPayDetLastChqNo(listBank);
                    }
                } catch (Exception ex) {
                    // Exception kept for the event args.
                    completion._Exception = ex;
                }
                // Raise runs later, on the dispatcher thread.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Result type is clsZipFile.
            /// </summary>
            internal sealed class Completion {
                public PayDetLastChqNoCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Null check first, so a missing subscriber is not an error.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getPayDetLastChqNoCompleted != null)) {
                        Call.Owner.getPayDetLastChqNoCompleted(Call.Owner, new getPayDetLastChqNoCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no arguments but yields two values: the clsZipFile result, and a role-button list
        /// that Run writes into fields on Owner rather than into the Completion.
        /// </summary>
        private sealed class SettelmentMasterDetailsCall {
            public DayToDayServiceClient Owner;
            public object userState;

            /// <summary>
            /// Unlike the other Run methods, this one writes shared state on Owner as a side
            /// effect.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process, the BLL fills Owner.RoleButtonArrey through a ref parameter.
                        completion.mResult = new BLL.bllSetelmentMaster(Owner.CurrentUserObj).getSettelmentMasterDetails(ref Owner.RoleButtonArrey);
                        // The array is then copied into a new List<string> stored in
                        // Owner.RoleButton, so later changes to RoleButtonArrey do not alter that
                        // list. If RoleButtonArrey is null here, the List constructor throws
                        // ArgumentNullException, and the catch below turns it into the event's
                        // exception.
                        Owner.RoleButton = new List<string>(Owner.RoleButtonArrey);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remotely, the service returns the list directly through an out parameter
                        // into Owner.RoleButton, so RoleButtonArrey is left untouched on this
                        // path.
                        completion.mResult = client.getSettelmentMasterDetails(out Owner.RoleButton);
                    }
                } catch (Exception ex) {
                    // After a failure, Owner.RoleButton keeps whatever value it held before,
                    // unless the call had already written it.
                    completion._Exception = ex;
                }
                // Queues Raise on the dispatcher.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Holds only the clsZipFile; the second value lives on Owner.
            /// </summary>
            internal sealed class Completion {
                public SettelmentMasterDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// The args get two results: mResult and Owner.RoleButton. RoleButton is read from
                /// the owner when Raise runs, not captured in Run, so any write to Owner.RoleButton
                /// between Run and Raise is what the handler sees.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getSettelmentMasterDetailsCompleted != null)) {
                        Call.Owner.getSettelmentMasterDetailsCompleted(Call.Owner, new getSettelmentMasterDetailsCompletedEventArgs(new object[] { mResult, Call.Owner.RoleButton }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes an exchange string and a book type code to getClearingExchdet, in process through
        /// bllSetelmentMaster, and returns a clsZipFile.
        /// </summary>
        private sealed class ClearingExchdetCall {
            public DayToDayServiceClient Owner;
            public string tcExchange;
            public string tcBooktypecode;
            public object userState;

            /// <summary>
            /// Standard flow; no out values.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // A new bllSetelmentMaster per call, built with the owner's current user
                        // object.
                        completion.mResult = new BLL.bllSetelmentMaster(Owner.CurrentUserObj).getClearingExchdet(tcExchange, tcBooktypecode);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Same two strings, in the same order, to the remote client.
                        completion.mResult = client.getClearingExchdet(tcExchange, tcBooktypecode);
                    }
                } catch (Exception ex) {
                    // Failure recorded for the handler.
                    completion._Exception = ex;
                }
                // Dispatches the outcome.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Result type is clsZipFile.
            /// </summary>
            internal sealed class Completion {
                public ClearingExchdetCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Raised only when a handler is attached.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getClearingExchdetCompleted != null)) {
                        Call.Owner.getClearingExchdetCompleted(Call.Owner, new getClearingExchdetCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Sends a SettelmentParam value and a UserAction string to ExProcSettleMast. Unlike most
        /// calls here, its result is a string rather than a clsZipFile.
        /// </summary>
        private sealed class ExProcSettleMastCall {
            public DayToDayServiceClient Owner;
            public SettelmentParam vGetProcSettleParam;
            public string UserAction;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // Both values go to bllSetelmentMaster.ExProcSettleMast in process.
                        completion.mResult = new BLL.bllSetelmentMaster(Owner.CurrentUserObj).ExProcSettleMast(vGetProcSettleParam, UserAction);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call with the same two arguments.
                        completion.mResult = client.ExProcSettleMast(vGetProcSettleParam, UserAction);
                    }
                } catch (Exception ex) {
                    // Captured for the event.
                    completion._Exception = ex;
                }
                // Handed to the dispatcher.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Completion with a string result.
            /// </summary>
            internal sealed class Completion {
                public ExProcSettleMastCall Call;
                public Exception _Exception;
                /// <summary>
                /// Null when the call throws.
                /// </summary>
                public string mResult;

                /// <summary>
                /// Delivers the string in a one-element result array.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.ExProcSettleMastCompleted != null)) {
                        Call.Owner.ExProcSettleMastCompleted(Call.Owner, new ExProcSettleMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches a report as a clsZipFile plus an output type string; both go into the event
        /// args, in that order.
        /// </summary>
        private sealed class DosReportSettelmentMasterCall {
            public DayToDayServiceClient Owner;
            public string tcExchange;
            public string tcBooktype;
            public int tnFileType;
            /// <summary>
            /// The copy count and file type ints are forwarded unchanged.
            /// </summary>
            public int tncopies;
            public string tcfilename;
            public object userState;

            /// <summary>
            /// The only Run here that fills an extra value on the Completion itself.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // p_OutputType must be definitely assigned before it can be passed by ref on the
                // in-process path, so it starts as an empty string. If the call fails without
                // writing it, the handler receives that empty string.
                completion.p_OutputType = string.Empty;
                try {
                    if (Owner.TwoTier) {
                        // The in-process BLL takes the output type as its last argument, by ref.
                        completion.mResult = new BLL.bllSetelmentMaster(Owner.CurrentUserObj).getDosReportSettelmentMaster(tcExchange, tcBooktype, tnFileType, tncopies, tcfilename, ref completion.p_OutputType);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The service client instead takes it as an out parameter in first
                        // position, ahead of the other arguments; the two signatures differ in
                        // argument order.
                        completion.mResult = client.getDosReportSettelmentMaster(out completion.p_OutputType, tcExchange, tcBooktype, tnFileType, tncopies, tcfilename);
                    }
                } catch (Exception ex) {
                    // Exception kept; p_OutputType keeps whatever value it had when the failure
                    // occurred.
                    completion._Exception = ex;
                }
                // Dispatches both values.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Holds a second value besides the result.
            /// </summary>
            internal sealed class Completion {
                public DosReportSettelmentMasterCall Call;
                public Exception _Exception;
                public clsZipFile mResult;
                /// <summary>
                /// Written directly by the call through ref or out, never by the caller of Run.
                /// </summary>
                public string p_OutputType;

                /// <summary>
                /// The result array carries two entries, the clsZipFile then the output type;
                /// handlers rely on that order.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getDosReportSettelmentMasterCompleted != null)) {
                        Call.Owner.getDosReportSettelmentMasterCompleted(Call.Owner, new getDosReportSettelmentMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes one string to getBankCodeDetails, served in process by BllAutoReconciliation, and
        /// returns a clsZipFile.
        /// </summary>
        private sealed class BankCodeDetailsCall {
            public DayToDayServiceClient Owner;
            public string bankRecoType;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // A new BllAutoReconciliation for each call.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).getBankCodeDetails(bankRecoType);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Same single argument to the remote client.
                        completion.mResult = client.getBankCodeDetails(bankRecoType);
                    }
                } catch (Exception ex) {
                    // Captured for the handler.
                    completion._Exception = ex;
                }
                // Queued on the dispatcher.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public BankCodeDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Event raised only with a subscriber.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getBankCodeDetailsCompleted != null)) {
                        Call.Owner.getBankCodeDetailsCompleted(Call.Owner, new getBankCodeDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes an AutoBankRecoParam and a type string to GetBankRecoDetails. This method, its
        /// event and its args type all start with a capital G, unlike most of the others here.
        /// </summary>
        private sealed class BankRecoDetailsCall {
            public DayToDayServiceClient Owner;
            public AutoBankRecoParam autoBankParam;
            public string bankRecoType;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllAutoReconciliation, with both arguments in the
                        // same order as remotely.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).GetBankRecoDetails(autoBankParam, bankRecoType);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call.
                        completion.mResult = client.GetBankRecoDetails(autoBankParam, bankRecoType);
                    }
                } catch (Exception ex) {
                    // Failure recorded.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public BankRecoDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Raised on the dispatcher thread.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.GetBankRecoDetailsCompleted != null)) {
                        Call.Owner.GetBankRecoDetailsCompleted(Call.Owner, new GetBankRecoDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Looks up dates by exchange code. It is the only call here whose result is a
        /// List&lt;DateTime&gt;, and the handler receives null when the call throws.
        /// </summary>
        private sealed class PayoutDateLimitCall {
            public DayToDayServiceClient Owner;
            public string exchangeCode;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllAutoReconciliation.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).getPayoutDateLimit(exchangeCode);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call with the same exchange code.
                        completion.mResult = client.getPayoutDateLimit(exchangeCode);
                    }
                } catch (Exception ex) {
                    // Captured for the handler.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Completion typed for a date list.
            /// </summary>
            internal sealed class Completion {
                public PayoutDateLimitCall Call;
                public Exception _Exception;
                /// <summary>
                /// The list comes back exactly as the call returned it; no sorting or filtering
                /// happens here.
                /// </summary>
                public List<DateTime> mResult;

                /// <summary>
                /// One-element result array holding the list.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getPayoutDateLimitCompleted != null)) {
                        Call.Owner.getPayoutDateLimitCompleted(Call.Owner, new getPayoutDateLimitCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes three strings and two ints to InsertReconcileRecords; the result is a string.
        /// </summary>
        private sealed class InsertReconcileRecordsCall {
            public DayToDayServiceClient Owner;
            public string fileName;
            public string bankCode;
            public string bankRecoType;
            public int tnIgnorecheck;
            /// <summary>
            /// Int forwarded as the last argument on both paths.
            /// </summary>
            public int naspuniqueid;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllAutoReconciliation.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).InsertReconcileRecords(fileName, bankCode, bankRecoType, tnIgnorecheck, naspuniqueid);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call, same argument order.
                        completion.mResult = client.InsertReconcileRecords(fileName, bankCode, bankRecoType, tnIgnorecheck, naspuniqueid);
                    }
                } catch (Exception ex) {
                    // Captured.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// String result.
            /// </summary>
            internal sealed class Completion {
                public InsertReconcileRecordsCall Call;
                public Exception _Exception;
                /// <summary>
                /// Null when the call throws.
                /// </summary>
                public string mResult;

                /// <summary>
                /// Delivered in a one-element result array.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.InsertReconcileRecordsCompleted != null)) {
                        Call.Owner.InsertReconcileRecordsCompleted(Call.Owner, new InsertReconcileRecordsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes three strings, two dates and an int purpose to createReceiptImportFile, and
        /// returns a clsZipFile.
        /// </summary>
        private sealed class ReceiptImportFileCall {
            public DayToDayServiceClient Owner;
            public string fileName;
            public string bankCode;
            public string bankRecoType;
            /// <summary>
            /// Both dates are forwarded as full DateTime values, including any time-of-day part;
            /// nothing here truncates them.
            /// </summary>
            public DateTime shortDate;
            public DateTime workingDate;
            public int tnPurpose;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllAutoReconciliation.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).createReceiptImportFile(fileName, bankCode, bankRecoType, shortDate, workingDate, tnPurpose);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call, same argument order.
                        completion.mResult = client.createReceiptImportFile(fileName, bankCode, bankRecoType, shortDate, workingDate, tnPurpose);
                    }
                } catch (Exception ex) {
                    // Captured.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public ReceiptImportFileCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Raised only with a subscriber.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.createReceiptImportFileCompleted != null)) {
                        Call.Owner.createReceiptImportFileCompleted(Call.Owner, new createReceiptImportFileCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no operation arguments; only userState travels with the request.
        /// </summary>
        private sealed class JvDetailsCall {
            public DayToDayServiceClient Owner;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllAutoReconciliation.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).getJvDetails();
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call with no arguments.
                        completion.mResult = client.getJvDetails();
                    }
                } catch (Exception ex) {
                    // Captured.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public JvDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Raised on the dispatcher thread.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getJvDetailsCompleted != null)) {
                        Call.Owner.getJvDetailsCompleted(Call.Owner, new getJvDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes a file name, series, date, number and exchange to JvSaveDetails, and returns a
        /// clsZipFile.
        /// </summary>
        private sealed class JvSaveDetailsCall {
            public DayToDayServiceClient Owner;
            public string FileName;
            public string JvSeries;
            public DateTime JvDate;
            /// <summary>
            /// JvNumber is a string, so it is forwarded without any numeric parsing.
            /// </summary>
            public string JvNumber;
            public string JvExchange;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllAutoReconciliation.
                        completion.mResult = new BLL.BllAutoReconciliation(Owner.CurrentUserObj).JvSaveDetails(FileName, JvSeries, JvDate, JvNumber, JvExchange);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call, same argument order.
                        completion.mResult = client.JvSaveDetails(FileName, JvSeries, JvDate, JvNumber, JvExchange);
                    }
                } catch (Exception ex) {
                    // Captured.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public JvSaveDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Event raised only with a subscriber.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.JvSaveDetailsCompleted != null)) {
                        Call.Owner.JvSaveDetailsCompleted(Call.Owner, new JvSaveDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no arguments. In process it uses BllManualReconciliation rather than
        /// BllAutoReconciliation.
        /// </summary>
        private sealed class BankDetailsCall {
            public DayToDayServiceClient Owner;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // A new BllManualReconciliation per call.
                        completion.mResult = new BLL.BllManualReconciliation(Owner.CurrentUserObj).getBankDetails();
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call with no arguments.
                        completion.mResult = client.getBankDetails();
                    }
                } catch (Exception ex) {
                    // Captured.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public BankDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// Raised on the dispatcher thread.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.getBankDetailsCompleted != null)) {
                        Call.Owner.getBankDetailsCompleted(Call.Owner, new getBankDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes a MannualBankRecoParam and a bank code to GetMannualRecoDetails, and returns a
        /// clsZipFile.
        /// </summary>
        private sealed class MannualRecoDetailsCall {
            public DayToDayServiceClient Owner;
            public MannualBankRecoParam MannualBankParam;
            public string tcBankcode;
            public object userState;

            /// <summary>
            /// Standard flow.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Owner.TwoTier) {
                        // In process through BllManualReconciliation.
                        completion.mResult = new BLL.BllManualReconciliation(Owner.CurrentUserObj).GetMannualRecoDetails(MannualBankParam, tcBankcode);
                    } else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Remote call, same argument order.
                        completion.mResult = client.GetMannualRecoDetails(MannualBankParam, tcBankcode);
                    }
                } catch (Exception ex) {
                    // Captured.
                    completion._Exception = ex;
                }
                // Dispatched.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// clsZipFile result.
            /// </summary>
            internal sealed class Completion {
                public MannualRecoDetailsCall Call;
                public Exception _Exception;
                public clsZipFile mResult;

                /// <summary>
                /// One-element result array, with the exception and userState alongside.
                /// </summary>
                public void Raise() {
                    if ((Call.Owner.GetMannualRecoDetailsCompleted != null)) {
                        Call.Owner.GetMannualRecoDetailsCompleted(Call.Owner, new GetMannualRecoDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Call.userState));
                    }
                }
            }
        }

        private sealed partial class BankRecoClearanceCall {
            /// <summary>
            /// The owning client, as in the other call classes.
            /// </summary>
            public DayToDayServiceClient Owner;
            public string tcBankrecoxmlfile;
            public string vBankCode;
            /// <summary>
            /// A single clearance date carried as a DateTime.
            /// </summary>
            public DateTime vClearenceDate;
            /// <summary>
            /// Caller-supplied state kept alongside the arguments, as in the other call classes.
            /// </summary>
            public object userState;
        }
    }
}
