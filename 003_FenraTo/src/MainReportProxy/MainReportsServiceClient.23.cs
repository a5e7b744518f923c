#pragma warning disable 1591

namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        /// <summary>
        /// Holds the arguments for one square-off run until Execute is called. Each Call class
        /// snapshots its inputs as fields, so a later change on the caller's side does not reach a
        /// run already queued.
        /// </summary>
        private sealed class PositionSquareOffCall {
            public MainReportsServiceClient client;
            public System.DateTime tdCurrentDate;
            public System.DateTime tdMarketdate;
            public System.DateTime tdIlliquiddate;
            public System.DateTime tdPoadate;
            public int tnpreviousyear;
            public int tnIgnoresebimtf;
            public int tnSebimtfproductcode;
            public int tnOnlySebimtf;
            public object userState;
            public PositionSquareOffCall() {
            }
            /// <summary>
            /// The pattern here is shared by every Call class below. Run the work, catch any
            /// failure into the result, then post the completion to the UI dispatcher. Execute
            /// never rethrows a work failure; the caller learns of it only through the completed
            /// event's error.
            /// </summary>
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.PositionSquareOffCall.PositionSquareOffResult result = new MainReportsServiceClient.PositionSquareOffCall.PositionSquareOffResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    // TwoTier picks the path. When true, the business layer runs in this process
                    // under the current user. When false, the same operation goes to the remote
                    // service through a freshly created client. Both paths must return the same
                    // result type, or the shared result field would not compile.
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        // A new service client is made for each call and is never shared between
                        // calls, so concurrent Execute runs do not contend for one channel.
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.PositionSquareOff(tdCurrentDate, tdMarketdate, tdIlliquiddate, tdPoadate, tnpreviousyear, tnIgnoresebimtf, tnSebimtfproductcode, tnOnlySebimtf);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                // Completion is queued on the WPF application's dispatcher so handlers can touch
                // UI objects. This needs Application.Current to exist. The dispatch sits outside
                // the try, so a failure to post escapes Execute instead of reaching the event.
                // BeginInvoke returns at once, so the handler runs later, after Execute has
                // finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            /// <summary>
            /// Carries one run's outcome to the UI thread. It keeps a back-reference to its Call so
            /// that the client and userState are still reachable when the posted delegate runs.
            /// </summary>
            internal sealed class PositionSquareOffResult {
                public MainReportsServiceClient.PositionSquareOffCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public PositionSquareOffResult() {
                }
                /// <summary>
                /// The handler field is read only at dispatch time. A handler detached between the
                /// work finishing and the dispatcher running this finds nothing to invoke, and the
                /// result is dropped. The cancelled flag is always false because no run is ever
                /// cancelled.
                /// </summary>
                public void RaiseCompleted() {
                    // The object array is the event args' result list. Its order and length must
                    // match what PositionSquareOffCompletedEventArgs reads, which here is a single
                    // element holding mResult.
                    if (call.client.abvf != null) call.client.abvf.Invoke(call.client, new PositionSquareOffCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for an automatic square-off run. The local and remote calls take the same ten
        /// values in the same order. Keep both lists aligned if a parameter is added.
        /// </summary>
        private sealed class AutoPositionsqoffCall {
            public MainReportsServiceClient client;
            public System.DateTime tdTrandate;
            public System.DateTime tdMarketdate;
            public double tnMinbrokerage;
            public double tnBrokpercent;
            public double tnBelowmktpercent;
            public string tcSqoffmethod;
            public int tnMinSquareoffdebit;
            public int tnPreviousyear;
            public int tnIgnoresebimtf;
            public int tnSebimtfproductcode;
            public object userState;
            public AutoPositionsqoffCall() {
            }
            /// <summary>
            /// Same flow as the other Execute methods. A failure in either path leaves mResult null
            /// and is reported only through the completed event's error.
            /// </summary>
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.AutoPositionsqoffCall.AutoPositionsqoffResult result = new MainReportsServiceClient.AutoPositionsqoffCall.AutoPositionsqoffResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.AutoPositionsqoff(tdTrandate, tdMarketdate, tnMinbrokerage, tnBrokpercent, tnBelowmktpercent, tcSqoffmethod, tnMinSquareoffdebit, tnPreviousyear, tnIgnoresebimtf, tnSebimtfproductcode);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class AutoPositionsqoffResult {
                public MainReportsServiceClient.AutoPositionsqoffCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public AutoPositionsqoffResult() {
                }
                /// <summary>
                /// Raised only if abvg holds a handler when the dispatcher runs this. userState is
                /// passed back unchanged so the caller can match this completion to its request.
                /// </summary>
                public void RaiseCompleted() {
                    if (call.client.abvg != null) call.client.abvg.Invoke(call.client, new AutoPositionsqoffCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for saving an automatic square-off. lcXmlFileName is passed through to both
        /// paths unchanged. The result is a string rather than a zip file.
        /// </summary>
        private sealed class AutoPositionsqoffSaveCall {
            public MainReportsServiceClient client;
            public System.DateTime tdDfTranDate;
            public double tnMinBrok;
            public double tnBrokPercentage;
            public double tnSquareOFFValue;
            public double tnBelowMktPercentage;
            public string tcSquareOFFMethod;
            public int tnIgnoreAmount;
            public string lcXmlFileName;
            public object userState;
            public AutoPositionsqoffSaveCall() {
            }
            /// <summary>
            /// Same flow as the other Execute methods. On failure the string result stays null, not
            /// empty.
            /// </summary>
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.AutoPositionsqoffSaveCall.AutoPositionsqoffSaveResult result = new MainReportsServiceClient.AutoPositionsqoffSaveCall.AutoPositionsqoffSaveResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.AutoPositionsqoffSave(tdDfTranDate, tnMinBrok, tnBrokPercentage, tnSquareOFFValue, tnBelowMktPercentage, tcSquareOFFMethod, tnIgnoreAmount, lcXmlFileName);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class AutoPositionsqoffSaveResult {
                public MainReportsServiceClient.AutoPositionsqoffSaveCall call;
                public System.Exception _Exception;
                public string mResult;
                public AutoPositionsqoffSaveResult() {
                }
                public void RaiseCompleted() {
                    // The single-element array must match what
                    // AutoPositionsqoffSaveCompletedEventArgs expects at index 0.
                    if (call.client.abvh != null) call.client.abvh.Invoke(call.client, new AutoPositionsqoffSaveCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for a transit-fund import from fileName for fundDate.
        /// </summary>
        private sealed class InsertTransiFundsCall {
            public MainReportsServiceClient client;
            public string fileName;
            public System.DateTime fundDate;
            public object userState;
            public InsertTransiFundsCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.InsertTransiFundsCall.InsertTransiFundsResult result = new MainReportsServiceClient.InsertTransiFundsCall.InsertTransiFundsResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.InsertTransiFunds(fileName, fundDate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class InsertTransiFundsResult {
                public MainReportsServiceClient.InsertTransiFundsCall call;
                public System.Exception _Exception;
                public string mResult;
                public InsertTransiFundsResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvi != null) call.client.abvi.Invoke(call.client, new InsertTransiFundsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for the auto-position reconcile of one transaction date.
        /// </summary>
        private sealed class AutoposReconcileCall {
            public MainReportsServiceClient client;
            public System.DateTime tdTrandate;
            public object userState;
            public AutoposReconcileCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.AutoposReconcileCall.AutoposReconcileResult result = new MainReportsServiceClient.AutoposReconcileCall.AutoposReconcileResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.AutoposReconcile(tdTrandate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class AutoposReconcileResult {
                public MainReportsServiceClient.AutoposReconcileCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public AutoposReconcileResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvj != null) call.client.abvj.Invoke(call.client, new AutoposReconcileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// NBFC register arguments. The settlement filter and date range go to both paths in the
        /// same order.
        /// </summary>
        private sealed class NBFCRegisterCall {
            public MainReportsServiceClient client;
            public string tcSettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public object userState;
            public NBFCRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.NBFCRegisterCall.NBFCRegisterResult result = new MainReportsServiceClient.NBFCRegisterCall.NBFCRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getNBFCRegister(tcSettlementfilter, tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class NBFCRegisterResult {
                public MainReportsServiceClient.NBFCRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public NBFCRegisterResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvk != null) call.client.abvk.Invoke(call.client, new getNBFCRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Notional register arguments. These have the same shape as the NBFC register call.
        /// </summary>
        private sealed class NotionalRegisterCall {
            public MainReportsServiceClient client;
            public string tcSettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public object userState;
            public NotionalRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.NotionalRegisterCall.NotionalRegisterResult result = new MainReportsServiceClient.NotionalRegisterCall.NotionalRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getNotionalRegister(tcSettlementfilter, tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class NotionalRegisterResult {
                public MainReportsServiceClient.NotionalRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public NotionalRegisterResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvl != null) call.client.abvl.Invoke(call.client, new getNotionalRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Pledge register arguments, which are only a date range.
        /// </summary>
        private sealed class PledgeRegisterCall {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public object userState;
            public PledgeRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.PledgeRegisterCall.PledgeRegisterResult result = new MainReportsServiceClient.PledgeRegisterCall.PledgeRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getPledgeRegister(tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class PledgeRegisterResult {
                public MainReportsServiceClient.PledgeRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public PledgeRegisterResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvm != null) call.client.abvm.Invoke(call.client, new getPledgeRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Cash-equivalent balance arguments. Besides the zip result, this run yields two file
        /// names, carried in the result as XMLFileName and ExpFileName.
        /// </summary>
        private sealed class CashEquivalentBalanceCall {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnMargin;
            public int tnCustodian;
            public int tnNewformat;
            public int tnSummaryfile;
            public string tcCommodityfirmnumber;
            public int tnExcludepro;
            public string tcOption;
            public int tnIncludefdrandepi;
            public int tnOnlcommodityclients;
            public string tcExchangeOperation;
            public int tnGrossDebtorsCreditors;
            public object userState;
            public CashEquivalentBalanceCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.CashEquivalentBalanceCall.CashEquivalentBalanceResult result = new MainReportsServiceClient.CashEquivalentBalanceCall.CashEquivalentBalanceResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                // Both names start empty rather than null, for two reasons. The local path passes
                // them by ref, which needs assigned fields. A run that fails before either path
                // assigns them still reports empty strings.
                result.XMLFileName = string.Empty;
                result.ExpFileName = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The service method returns the same two names as out parameters placed
                        // first. Argument order differs between the paths, so a change to one
                        // signature must be mirrored in the other call.
                        result.mResult = serviceClient.getCashEquivalentBalance(out result.XMLFileName, out result.ExpFileName, tdStartdate, tdEnddate, tnMargin, tnCustodian, tnNewformat, tnSummaryfile, tcCommodityfirmnumber, tnExcludepro, tcOption, tnIncludefdrandepi, tnOnlcommodityclients, tcExchangeOperation, tnGrossDebtorsCreditors);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class CashEquivalentBalanceResult {
                public MainReportsServiceClient.CashEquivalentBalanceCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string XMLFileName;
                public string ExpFileName;
                public CashEquivalentBalanceResult() {
                }
                public void RaiseCompleted() {
                    // The array order is zip, XML name, export name.
                    // getCashEquivalentBalanceCompletedEventArgs reads these by position, so
                    // reordering them mislabels the outputs.
                    if (call.client.abvn != null) call.client.abvn.Invoke(call.client, new getCashEquivalentBalanceCompletedEventArgs(new object[] {
                                    mResult,
                                    XMLFileName,
                                    ExpFileName}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for the imported POA stock report over a date range.
        /// </summary>
        private sealed class ImportedPOAStkCall {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public object userState;
            public ImportedPOAStkCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.ImportedPOAStkCall.ImportedPOAStkResult result = new MainReportsServiceClient.ImportedPOAStkCall.ImportedPOAStkResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getImportedPOAStk(tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class ImportedPOAStkResult {
                public MainReportsServiceClient.ImportedPOAStkCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public ImportedPOAStkResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvo != null) call.client.abvo.Invoke(call.client, new getImportedPOAStkCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for the demat request register over a date range.
        /// </summary>
        private sealed class DematRequestRegisterCall {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public object userState;
            public DematRequestRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.DematRequestRegisterCall.DematRequestRegisterResult result = new MainReportsServiceClient.DematRequestRegisterCall.DematRequestRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getDematRequestRegister(tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class DematRequestRegisterResult {
                public MainReportsServiceClient.DematRequestRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public DematRequestRegisterResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvp != null) call.client.abvp.Invoke(call.client, new getDematRequestRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for the DOS-format pledge register. Besides the zip, this run yields one extra
        /// string, p_Output.
        /// </summary>
        private sealed class DosPledgeRegisterCall {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcOrderDataby;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public string OptionType;
            public int tnOnlyError;
            public object userState;
            public DosPledgeRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.DosPledgeRegisterCall.DosPledgeRegisterResult result = new MainReportsServiceClient.DosPledgeRegisterCall.DosPledgeRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                // p_Output is pre-set to empty so the ref argument is assigned. On failure before
                // assignment, the event then carries an empty string rather than null.
                result.p_Output = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        // Remotely, p_Output is the leading out parameter and tnOnlyError is last.
                        // The two argument orders are intentionally different.
                        result.mResult = serviceClient.getDosPledgeRegister(out result.p_Output, tdStartdate, tdEnddate, tcOrderDataby, tnFileType, tncopies, tcfilename, OptionType, tnOnlyError);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class DosPledgeRegisterResult {
                public MainReportsServiceClient.DosPledgeRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_Output;
                public DosPledgeRegisterResult() {
                }
                public void RaiseCompleted() {
                    // The array order is zip then p_Output, as read by
                    // getDosPledgeRegisterCompletedEventArgs.
                    if (call.client.abvq != null) call.client.abvq.Invoke(call.client, new getDosPledgeRegisterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Output}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for the DOS-format NBFC register. The run yields an extra output string,
        /// p_OutputType.
        /// </summary>
        private sealed class DosNBFCRegisterCall {
            public MainReportsServiceClient client;
            public System.DateTime tdTransactionDate;
            public string tcExchangBooktype;
            public string tcSettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public string OptionType;
            public object userState;
            public DosNBFCRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.DosNBFCRegisterCall.DosNBFCRegisterResult result = new MainReportsServiceClient.DosNBFCRegisterCall.DosNBFCRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                // Starts empty so the ref argument is assigned and a failed run reports empty
                // rather than null.
                result.p_OutputType = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getDosNBFCRegister(out result.p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class DosNBFCRegisterResult {
                public MainReportsServiceClient.DosNBFCRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;
                public DosNBFCRegisterResult() {
                }
                public void RaiseCompleted() {
                    // The array order is zip then p_OutputType.
                    if (call.client.abvr != null) call.client.abvr.Invoke(call.client, new getDosNBFCRegisterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for the DOS-format notional register. The shape matches DosNBFCRegisterCall
        /// field for field.
        /// </summary>
        private sealed class DosNotionalRegisterCall {
            public MainReportsServiceClient client;
            public System.DateTime tdTransactionDate;
            public string tcExchangBooktype;
            public string tcSettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public string OptionType;
            public object userState;
            public DosNotionalRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.DosNotionalRegisterCall.DosNotionalRegisterResult result = new MainReportsServiceClient.DosNotionalRegisterCall.DosNotionalRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                // Starts empty so the ref argument is assigned and a failed run reports empty
                // rather than null.
                result.p_OutputType = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.getDosNotionalRegister(out result.p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class DosNotionalRegisterResult {
                public MainReportsServiceClient.DosNotionalRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;
                public DosNotionalRegisterResult() {
                }
                public void RaiseCompleted() {
                    // The array order is zip then p_OutputType.
                    if (call.client.abvs != null) call.client.abvs.Invoke(call.client, new getDosNotionalRegisterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for saving a demat request register from tcDematReqFile. The result is a
        /// string.
        /// </summary>
        private sealed class SaveDematReqRegisterCall {
            public MainReportsServiceClient client;
            public string tcDematReqFile;
            public System.DateTime tdTransactiondate;
            public string OptionType;
            public object userState;
            public SaveDematReqRegisterCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SaveDematReqRegisterCall.SaveDematReqRegisterResult result = new MainReportsServiceClient.SaveDematReqRegisterCall.SaveDematReqRegisterResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        result.mResult = serviceClient.SaveDematReqRegister(tcDematReqFile, tdTransactiondate, OptionType);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class SaveDematReqRegisterResult {
                public MainReportsServiceClient.SaveDematReqRegisterCall call;
                public System.Exception _Exception;
                public string mResult;
                public SaveDematReqRegisterResult() {
                }
                public void RaiseCompleted() {
                    if (call.client.abvt != null) call.client.abvt.Invoke(call.client, new SaveDematReqRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Arguments for a schedule report. Each tnEntireX flag travels alongside its matching
        /// filter string, and both are forwarded unchanged to either path.
        /// </summary>
        private sealed class ScheduleCall {
            public MainReportsServiceClient client;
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
            public object userState;
            public ScheduleCall() {
            }
            public void Execute() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.ScheduleCall.ScheduleResult result = new MainReportsServiceClient.ScheduleCall.ScheduleResult();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                // Starts empty so the ref argument is assigned and a failed run reports empty
                // rather than null.
                result.tcXMLFileName = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        // Remotely, the XML name is the leading out argument, followed by the same
                        // seventeen inputs in the same order as the local call.
                        result.mResult = serviceClient.getSchedule(out result.tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision);
                    }
                } catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted), new object[0]);
            }
            internal sealed class ScheduleResult {
                public MainReportsServiceClient.ScheduleCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcXMLFileName;
                public ScheduleResult() {
                }
                public void RaiseCompleted() {
                    // The array order is zip then tcXMLFileName.
                    if (call.client.abvu != null) call.client.abvu.Invoke(call.client, new getScheduleCompletedEventArgs(new object[] {
                                    mResult,
                                    tcXMLFileName}, _Exception, false, call.userState));
                }
            }
        }
        private sealed partial class PreviousYearScheduleCall {
            /// <summary>
            /// The fields match ScheduleCall, plus PreFinancialYear. This class is partial, so its
            /// other members may be declared in another part of the class.
            /// </summary>
            public MainReportsServiceClient client;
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
            public PreviousYearScheduleCall() {
            }
        }
    }
}
#pragma warning restore 1591
