/*
 * Runs utility operations either in the same process or through a remote service proxy, and
 * reports each outcome through the matching Completed event on the client. A call class holds one
 * operation's arguments, the owning Client and an opaque userState. Its Run method checks
 * Client.TwoTier, then either builds a business-layer object bound to Client.CurrentUserObj or
 * gets a new UtilityServiceClient from ServiceFactory. It stores the result, or any exception, in
 * a Completion, then queues Completion.Raise on the dispatcher of Application.Current. Handlers
 * therefore run on the dispatcher thread after Run has returned. Apart from these per-call
 * objects, the only shared state touched is on Client, such as its role-button fields.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;
    
    
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {

        private sealed partial class UpdateInterestRateCall {
            /// <summary>
            /// The owning proxy. Raise uses it both as the event sender and to reach the
            /// UpdateInterestRateCompleted handlers.
            /// </summary>
            public UtilityServiceClient Client;
            /// <summary>
            /// An opaque token that no code here inspects. It is handed back as the user state of
            /// the completed event args, so a handler can match the event to its request.
            /// </summary>
            public object userState;
            /// <summary>
            /// Carries the string outcome of the interest-rate update. Raise passes both mResult
            /// and _Exception, so a handler can tell a failure apart from a null result.
            /// </summary>
            internal sealed class Completion {
                public UtilityServiceClient.UpdateInterestRateCall Call;
                public Exception _Exception;
                public string mResult;

                /// <summary>
                /// If nothing is subscribed, Raise does nothing and the outcome is discarded. The
                /// result array holds only mResult, and false goes in the third constructor
                /// position because no code here cancels a call.
                /// </summary>
                public void Raise() {
                    if ((Call.Client.UpdateInterestRateCompleted != null)) {
                        Call.Client.UpdateInterestRateCompleted(Call.Client, new UpdateInterestRateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Captures the arguments of a company issue details request. The issue-size list, exchange
        /// code, main file name and file size reach whichever backend Run picks in the same order,
        /// and the outcome is a Model.clsZipFile.
        /// </summary>
        private sealed class CompanyIssueDetailsCall {
            public UtilityServiceClient Client;
            /// <summary>
            /// Passed by reference to either backend; this class does no checking or copying of the
            /// list.
            /// </summary>
            public System.Collections.Generic.List<Model.ScripIssueSizeSC> lstCompIssueDet;
            public string tcExchangeCode;
            public string tcMainfilename;
            public long lnFilesize;
            public object userState;

            /// <summary>
            /// Run does its work synchronously on whatever thread calls it; only the notification
            /// is deferred. Completion is created before the try so the catch can record a failure
            /// on the same object the dispatcher later raises.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    // On the in-process path, a new bllDelSebiPayout is built for every call with
                    // the current user object, so no business-object state carries over between
                    // calls.
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllDelSebiPayout(Client.CurrentUserObj).CompanyIssueDetails(lstCompIssueDet, tcExchangeCode, tcMainfilename, lnFilesize);
                    } else {
                        // Otherwise a fresh proxy from ServiceFactory makes the remote call, not
                        // this Client. The instance whose event is raised never sends the request
                        // itself.
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.CompanyIssueDetails(lstCompIssueDet, tcExchangeCode, tcMainfilename, lnFilesize);
                    }
                } catch (Exception ex) {
                    // Any exception from either branch is stored here instead of thrown, including
                    // one from creating the proxy, and mResult then stays null. Run does not fail;
                    // the handler sees the error through the event args.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise and returns at once. Handlers later run on the
                // dispatcher's thread, which is the thread WPF requires for touching UI objects.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            /// <summary>
            /// Holds the outcome between Run and Raise. Call links back to the request, so Raise
            /// can reach both Client and userState.
            /// </summary>
            internal sealed class Completion {
                public UtilityServiceClient.CompanyIssueDetailsCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    // The event field is checked for null before it is invoked, so an unsubscribed
                    // event raises no NullReferenceException; the outcome is simply dropped.
                    if ((Call.Client.CompanyIssueDetailsCompleted != null)) {
                        Call.Client.CompanyIssueDetailsCompleted(Call.Client, new CompanyIssueDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same flow as CompanyIssueDetailsCall, but takes a file name where that class
        /// takes a list. The in-process method is companyIssueSizeforNSE, and the completion
        /// event's name starts with a lower-case letter.
        /// </summary>
        private sealed class CompanyIssueSizeforNSECall {
            public UtilityServiceClient Client;
            public string tcfilename;
            public string tcExchangeCode;
            public string lcMainfilename;
            public long lnFilesize;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    // Both paths receive tcfilename, tcExchangeCode, lcMainfilename and lnFilesize
                    // in that order.
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllDelSebiPayout(Client.CurrentUserObj).companyIssueSizeforNSE(tcfilename, tcExchangeCode, lcMainfilename, lnFilesize);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.companyIssueSizeforNSE(tcfilename, tcExchangeCode, lcMainfilename, lnFilesize);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.CompanyIssueSizeforNSECall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    // The event used is the lower-case companyIssueSizeforNSECompleted, which has
                    // its own event args type.
                    if ((Call.Client.companyIssueSizeforNSECompleted != null)) {
                        Call.Client.companyIssueSizeforNSECompleted(Call.Client, new companyIssueSizeforNSECompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Carries no operation arguments, only the client and the userState. Both backends are
        /// called with an empty argument list and return a clsZipFile.
        /// </summary>
        private sealed class FOGetExchListCall {
            public UtilityServiceClient Client;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        // The in-process call still needs CurrentUserObj, because every
                        // bllDelSebiPayout here is constructed with it.
                        completion.mResult = new BLL.bllDelSebiPayout(Client.CurrentUserObj).FOGetExchList();
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.FOGetExchList();
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.FOGetExchListCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.FOGetExchListCompleted != null)) {
                        Call.Client.FOGetExchListCompleted(Call.Client, new FOGetExchListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// The result here is a string, not a zip file. The file name and exchange code go, in that
        /// order, to GetFOContractMultiplier on either backend.
        /// </summary>
        private sealed class GetFOContractMultiplierCall {
            public UtilityServiceClient Client;
            public string tcfilename;
            public string tcExchangecode;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllDelSebiPayout(Client.CurrentUserObj).GetFOContractMultiplier(tcfilename, tcExchangecode);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.GetFOContractMultiplier(tcfilename, tcExchangecode);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetFOContractMultiplierCall Call;
                public Exception _Exception;
                public string mResult;

                public void Raise() {
                    if ((Call.Client.GetFOContractMultiplierCompleted != null)) {
                        Call.Client.GetFOContractMultiplierCompleted(Call.Client, new GetFOContractMultiplierCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Forwards tcoldfirmname and then tcnewfirmname to UpdateFirmName on both paths. The two
        /// fields share a type, so swapping them would still compile.
        /// </summary>
        private sealed class UpdateFirmNameCall {
            public UtilityServiceClient Client;
            public string tcoldfirmname;
            public string tcnewfirmname;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllDelSebiPayout(Client.CurrentUserObj).UpdateFirmName(tcoldfirmname, tcnewfirmname);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.UpdateFirmName(tcoldfirmname, tcnewfirmname);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.UpdateFirmNameCall Call;
                public Exception _Exception;
                public string mResult;

                public void Raise() {
                    if ((Call.Client.UpdateFirmNameCompleted != null)) {
                        Call.Client.UpdateFirmNameCompleted(Call.Client, new UpdateFirmNameCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Unlike the other calls, this one has two results: the return list, and the role-button
        /// list written into shared fields on Client.
        /// </summary>
        private sealed class RoleCheckforChangeFirmCall {
            public UtilityServiceClient Client;
            public string tcOptionType;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        // In-process, RoleCheck takes Client.RoleButtonArrey by reference and may
                        // replace it. Its return value is wrapped in a new List<string>, so it
                        // matches the list type the remote path returns.
                        completion.mResult = new System.Collections.Generic.List<string>(new BLL.bllDelSebiPayout(Client.CurrentUserObj).RoleCheck(ref Client.RoleButtonArrey, tcOptionType));
                        // RoleButton is then rebuilt as a new list from the array, so after this
                        // path the two Client fields hold the same entries. A null array would
                        // make the List constructor throw, and the catch would record that.
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        // Remotely, the service writes Client.RoleButton directly through the out
                        // parameter. RoleButtonArrey is not touched on this path.
                        completion.mResult = client.RoleCheckforChangeFirm(out Client.RoleButton, tcOptionType);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.RoleCheckforChangeFirmCall Call;
                public Exception _Exception;
                public System.Collections.Generic.List<string> mResult;

                public void Raise() {
                    if ((Call.Client.RoleCheckforChangeFirmCompleted != null)) {
                        // RoleButton is read from Client when Raise runs, not saved in Completion.
                        // The handler therefore sees whatever the field holds at dispatch time,
                        // placed second after mResult.
                        Call.Client.RoleCheckforChangeFirmCompleted(Call.Client, new RoleCheckforChangeFirmCompletedEventArgs(new object[] {
                                    mResult,
                                    Call.Client.RoleButton}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Forwards one exchange value to GetClientAnnexure, on bllDelSebiPayout or on the service,
        /// and reports a clsZipFile.
        /// </summary>
        private sealed class GetClientAnnexureCall {
            public UtilityServiceClient Client;
            public string tcExchange;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllDelSebiPayout(Client.CurrentUserObj).GetClientAnnexure(tcExchange);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.GetClientAnnexure(tcExchange);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetClientAnnexureCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.GetClientAnnexureCompleted != null)) {
                        Call.Client.GetClientAnnexureCompleted(Call.Client, new GetClientAnnexureCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// The in-process path uses bllRakshakAct instead of bllDelSebiPayout. The remote method
        /// and the event both use the lower-case getFirmDetails spelling.
        /// </summary>
        private sealed class GetFirmDetailsCall {
            public UtilityServiceClient Client;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        // The business object is constructed with no arguments besides
                        // CurrentUserObj, and the method needs none.
                        completion.mResult = new BLL.bllRakshakAct(Client.CurrentUserObj).getFirmDetails();
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.getFirmDetails();
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetFirmDetailsCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.getFirmDetailsCompleted != null)) {
                        Call.Client.getFirmDetailsCompleted(Call.Client, new getFirmDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes the list of RakshakActSC records as one argument to SaveRakshakDetails on either
        /// backend. The outcome comes back as a clsZipFile.
        /// </summary>
        private sealed class SaveRakshakDetailsCall {
            public UtilityServiceClient Client;
            /// <summary>
            /// Handed over as is; an empty or null list is left to the called method to handle.
            /// </summary>
            public System.Collections.Generic.List<Model.RakshakActSC> lstRakshak;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllRakshakAct(Client.CurrentUserObj).SaveRakshakDetails(lstRakshak);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.SaveRakshakDetails(lstRakshak);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.SaveRakshakDetailsCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.SaveRakshakDetailsCompleted != null)) {
                        Call.Client.SaveRakshakDetailsCompleted(Call.Client, new SaveRakshakDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Uses bllNSEBooktypetransfer in-process. Six values, including a DateTime and an int
        /// clearing type, are forwarded in the same order on both paths.
        /// </summary>
        private sealed class GetObreTroLienDetailsCall {
            public UtilityServiceClient Client;
            public string tcFilename;
            public string OptionName;
            public System.DateTime dtTrans;
            public string tcpledgeedpid;
            public string tcpledgeedpcode;
            public int lnclearingtype;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllNSEBooktypetransfer(Client.CurrentUserObj).GetObreTroLienDetails(tcFilename, OptionName, dtTrans, tcpledgeedpid, tcpledgeedpcode, lnclearingtype);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.GetObreTroLienDetails(tcFilename, OptionName, dtTrans, tcpledgeedpid, tcpledgeedpcode, lnclearingtype);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetObreTroLienDetailsCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.GetObreTroLienDetailsCompleted != null)) {
                        Call.Client.GetObreTroLienDetailsCompleted(Call.Client, new GetObreTroLienDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Forwards eight values in this order on both paths: the transaction date, the existing
        /// and adjusted position file names, the symbol, exchange and book type codes, the
        /// settlement number and the parent broker.
        /// </summary>
        private sealed class GetAutoStrikemodificationCall {
            public UtilityServiceClient Client;
            public System.DateTime tdTransactiondate;
            public string tcExistingpositionfile;
            public string tcAdjustedpositionfile;
            public string tcSymbol;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public string tcParentbroker;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllNSEBooktypetransfer(Client.CurrentUserObj).GetAutoStrikemodification(tdTransactiondate, tcExistingpositionfile, tcAdjustedpositionfile, tcSymbol, tcExchangecode, tcBooktypecode, tnSettlement, tcParentbroker);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.GetAutoStrikemodification(tdTransactiondate, tcExistingpositionfile, tcAdjustedpositionfile, tcSymbol, tcExchangecode, tcBooktypecode, tnSettlement, tcParentbroker);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetAutoStrikemodificationCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.GetAutoStrikemodificationCompleted != null)) {
                        Call.Client.GetAutoStrikemodificationCompleted(Call.Client, new GetAutoStrikemodificationCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Besides its clsZipFile result, this call produces a file name and an operation date.
        /// Completion carries two extra fields for them, filled through ref or out arguments.
        /// </summary>
        private sealed class NseAuctionFileTransferCall {
            public UtilityServiceClient Client;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public string tcAuctionfile;
            public string tcReportfile;
            public System.DateTime tdTransactiondate;
            public string tcBooktype;
            public string tcExchangeOperation;
            public int tnCreditcloseout;
            public double tnPenaltyamount;
            public int tnCsvfile;
            public int tnFtpfileselection;
            public double tnSttcharges;
            public int tnAddDollar;
            public string tcFobgfile;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                // Defaults are set before the call. If it fails before writing these values, Raise
                // still sends an empty string and default(DateTime) instead of a null name.
                completion.tcFileName = string.Empty;
                completion.opdate = default(System.DateTime);
                try {
                    if (Client.TwoTier) {
                        // In-process, the two extra values are passed by ref near the end of the
                        // list, after tnSttcharges and before tnAddDollar and tcFobgfile. Writes
                        // go straight into the Completion fields.
                        completion.mResult = new BLL.bllNSEBooktypetransfer(Client.CurrentUserObj).NseAuctionFileTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tcReportfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnPenaltyamount, tnCsvfile, tnFtpfileselection, tnSttcharges, ref completion.tcFileName, ref completion.opdate, tnAddDollar, tcFobgfile);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy method takes the same two values first, as out parameters, so
                        // the argument order differs from the in-process call. When editing, keep
                        // each list aligned by name.
                        completion.mResult = client.NseAuctionFileTransfer(out completion.tcFileName, out completion.opdate, tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tcReportfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnPenaltyamount, tnCsvfile, tnFtpfileselection, tnSttcharges, tnAddDollar, tcFobgfile);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.NseAuctionFileTransferCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcFileName;
                public System.DateTime opdate;

                public void Raise() {
                    if ((Call.Client.NseAuctionFileTransferCompleted != null)) {
                        // The result array order is mResult, tcFileName, opdate. The BSE variant
                        // reverses the last two, so handlers for the two events must read
                        // different index positions.
                        Call.Client.NseAuctionFileTransferCompleted(Call.Client, new NseAuctionFileTransferCompletedEventArgs(new object[] {
                                    mResult,
                                    tcFileName,
                                    opdate}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Compared with the NSE call, this drops the report file and the double-valued fields, and
        /// adds tnSelfAuction, tnAutobreakup, tnChargeServicetax and tnAspermarkup. It still
        /// returns a date and a file name alongside the result.
        /// </summary>
        private sealed class BseAuctionFileTransferCall {
            public UtilityServiceClient Client;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public string tcAuctionfile;
            public System.DateTime tdTransactiondate;
            public string tcBooktype;
            public string tcExchangeOperation;
            public int tnCreditcloseout;
            public int tnSelfAuction;
            public int tnAutobreakup;
            public int tnChargeServicetax;
            public int tnAspermarkup;
            public int tnAddDollar;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                // The same defaults as in the NSE call keep a failed call from delivering a null
                // file name.
                completion.tcFileName = string.Empty;
                completion.opdate = default(System.DateTime);
                try {
                    if (Client.TwoTier) {
                        // Here the ref pair comes last, with opdate before tcFileName, which is
                        // the reverse of the NSE in-process order.
                        completion.mResult = new BLL.bllNSEBooktypetransfer(Client.CurrentUserObj).BseAuctionFileTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnSelfAuction, tnAutobreakup, tnChargeServicetax, tnAspermarkup, tnAddDollar, ref completion.opdate, ref completion.tcFileName);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        // The remote method takes the pair first as out parameters, again with
                        // opdate before tcFileName.
                        completion.mResult = client.BseAuctionFileTransfer(out completion.opdate, out completion.tcFileName, tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnSelfAuction, tnAutobreakup, tnChargeServicetax, tnAspermarkup, tnAddDollar);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.BseAuctionFileTransferCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcFileName;
                public System.DateTime opdate;

                public void Raise() {
                    if ((Call.Client.BseAuctionFileTransferCompleted != null)) {
                        // The event results are mResult, opdate and tcFileName, in that order.
                        Call.Client.BseAuctionFileTransferCompleted(Call.Client, new BseAuctionFileTransferCompletedEventArgs(new object[] {
                                    mResult,
                                    opdate,
                                    tcFileName}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// The method names differ between paths: ReversePaymentdet on bllImportHairCut in-process,
        /// and getReversepaymentdet remotely. Both get the payment file name.
        /// </summary>
        private sealed class GetReversepaymentdetCall {
            public UtilityServiceClient Client;
            public string tcPaymentfile;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllImportHairCut(Client.CurrentUserObj).ReversePaymentdet(tcPaymentfile);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.getReversepaymentdet(tcPaymentfile);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetReversepaymentdetCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.getReversepaymentdetCompleted != null)) {
                        Call.Client.getReversepaymentdetCompleted(Call.Client, new getReversepaymentdetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Forwards seventeen values by position: the payment file, debit account, two series
        /// codes, transaction and Jv dates, a Jv narration code with four lines, then a Rec date
        /// and a Rec narration code with four lines.
        /// </summary>
        private sealed class ExportReversepaymentCall {
            public UtilityServiceClient Client;
            public string tcPaymentfile;
            public string tcDebitAc;
            public string tcJvseriescode;
            public string tcReceiptseriescode;
            public System.DateTime tdTransactiondate;
            public System.DateTime tdJvdate;
            public string tcJvnarrationcode;
            public string tcJvnarration1;
            public string tcJvnarration2;
            public string tcJvnarration3;
            public string tcJvnarration4;
            public System.DateTime tdRecdate;
            public string tcRecNarrationcode;
            public string tcRecnarration1;
            public string tcRecnarration2;
            public string tcRecnarration3;
            public string tcRecnarration4;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        // In-process the method is Exportpaymentreverse on bllImportHairCut. Many
                        // neighbouring parameters are strings, so a swapped pair would compile
                        // without notice.
                        completion.mResult = new BLL.bllImportHairCut(Client.CurrentUserObj).Exportpaymentreverse(tcPaymentfile, tcDebitAc, tcJvseriescode, tcReceiptseriescode, tdTransactiondate, tdJvdate, tcJvnarrationcode, tcJvnarration1, tcJvnarration2, tcJvnarration3, tcJvnarration4, tdRecdate, tcRecNarrationcode, tcRecnarration1, tcRecnarration2, tcRecnarration3, tcRecnarration4);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.ExportReversepayment(tcPaymentfile, tcDebitAc, tcJvseriescode, tcReceiptseriescode, tdTransactiondate, tdJvdate, tcJvnarrationcode, tcJvnarration1, tcJvnarration2, tcJvnarration3, tcJvnarration4, tdRecdate, tcRecNarrationcode, tcRecnarration1, tcRecnarration2, tcRecnarration3, tcRecnarration4);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.ExportReversepaymentCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.ExportReversepaymentCompleted != null)) {
                        Call.Client.ExportReversepaymentCompleted(Call.Client, new ExportReversepaymentCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no arguments. In-process it calls GetMasterDetails on bllImportHairCut, and
        /// remotely it calls GetMasterdet.
        /// </summary>
        private sealed class GetMasterdetCall {
            public UtilityServiceClient Client;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllImportHairCut(Client.CurrentUserObj).GetMasterDetails();
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.GetMasterdet();
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetMasterdetCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if ((Call.Client.GetMasterdetCompleted != null)) {
                        Call.Client.GetMasterdetCompleted(Call.Client, new GetMasterdetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes a single string. It goes to UpdateReversalPayReq in-process or
        /// Updatereversalpayreq remotely, and the result is a string.
        /// </summary>
        private sealed class UpdatereversalpayreqCall {
            public UtilityServiceClient Client;
            public string tcPaymentreversal;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllImportHairCut(Client.CurrentUserObj).UpdateReversalPayReq(tcPaymentreversal);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.Updatereversalpayreq(tcPaymentreversal);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.UpdatereversalpayreqCall Call;
                public Exception _Exception;
                public string mResult;

                public void Raise() {
                    if ((Call.Client.UpdatereversalpayreqCompleted != null)) {
                        Call.Client.UpdatereversalpayreqCompleted(Call.Client, new UpdatereversalpayreqCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes one ClientDealerMappingParamSC object to bllFTDealerMasterExport or to the
        /// service, and reports a clsZipFile.
        /// </summary>
        private sealed class GetDealerclmappingCall {
            public UtilityServiceClient Client;
            /// <summary>
            /// The whole parameter object goes to the backend unchanged; this class reads none of
            /// its members.
            /// </summary>
            public Model.ClientDealerMappingParamSC mMappingParamSC;
            public object userState;

            public void Run() {
                Completion completion = new Completion();
                completion.Call = this;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllFTDealerMasterExport(Client.CurrentUserObj).GetDealerclmapping(mMappingParamSC);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        completion.mResult = client.GetDealerclmapping(mMappingParamSC);
                    }
                } catch (Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion {
                public UtilityServiceClient.GetDealerclmappingCall Call;
                public Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    // As in every Raise here, the handler runs only if GetDealerclmappingCompleted
                    // has subscribers when the dispatcher processes the queued call.
                    if ((Call.Client.GetDealerclmappingCompleted != null)) {
                        Call.Client.GetDealerclmappingCompleted(Call.Client, new GetDealerclmappingCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
    }
}
