/*
 * Adds event-based asynchronous versions of the square-off, transit-fund, register, cash-balance
 * and schedule report operations to the service client. Each XxxAsync method queues its work on a
 * thread-pool task. That task either runs the business-layer class in process for the current user
 * when TwoTier is set, or calls the same operation on a client obtained from ServiceFactory. In
 * every case the result and any caught exception come back on the WPF dispatcher thread by raising
 * the matching XxxCompleted event with the caller's userState, so callers subscribe before calling
 * and handlers may touch UI objects directly. Warning 1591, the missing-XML-documentation warning,
 * is off for the whole file.
 */
#pragma warning disable 1591

namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {

        /// <summary>
        /// Returns at once; the caller learns the outcome only through PositionSquareOffCompleted.
        /// The eight date and flag arguments go unchanged to bllPositionSquareOff.PositionSquareOff
        /// or to the service operation of the same name. userState, null by default, is passed
        /// through untouched so a handler can tell overlapping calls apart.
        /// </summary>
        public void PositionSquareOffAsync(System.DateTime tdCurrentDate, System.DateTime tdMarketdate, System.DateTime tdIlliquiddate, System.DateTime tdPoadate, int tnpreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, int tnOnlySebimtf, object userState=null) {
            // StartNew with default options runs the delegate on the thread pool, so slow report
            // work does not block the calling thread; the returned task is discarded and nothing
            // awaits it.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // These locals are captured by the dispatcher lambda below and written only before
                // BeginInvoke is queued, so the handler sees their final values; when the call
                // throws, mResult stays null.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Assigned only on the remote branch; the in-process branch never creates a
                // client.
                MainReportsServiceClient serviceClient;
                try {
                    // TwoTier picks the path. When true, the business layer runs in this process
                    // under the current user. When false, the same operation goes to the remote
                    // service through a freshly created this. Both paths must return the same
                    // result type, or the shared result field would not compile.
                    if (this.TwoTier) {
                        // TwoTier and CurrentUserObj are read when the task runs, not when the
                        // method is called, so a change made between the two takes effect for this
                        // call. A new business object is built for every call.
                        mResult = new BLL.bllPositionSquareOff(this.CurrentUserObj).PositionSquareOff(tdCurrentDate, tdMarketdate, tdIlliquiddate, tdPoadate, tnpreviousyear, tnIgnoresebimtf, tnSebimtfproductcode, tnOnlySebimtf);
                    } else {
                        // A new service this is made for each call and is never shared between
                        // calls, so concurrent Execute runs do not contend for one channel.
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        // This call holds the pool thread until the service answers or throws.
                        mResult = serviceClient.PositionSquareOff(tdCurrentDate, tdMarketdate, tdIlliquiddate, tdPoadate, tnpreviousyear, tnIgnoresebimtf, tnSebimtfproductcode, tnOnlySebimtf);
                    }
                } catch (System.Exception ex) {
                    // Every exception, whether from the business layer, from creating the client
                    // or from the remote call, is caught here instead of escaping the task, so it
                    // reaches the handler through the event args rather than going unobserved.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback on the application's UI dispatcher and returns
                // without waiting, so the pool thread finishes while the handler is still pending;
                // the empty object array supplies no arguments to the parameterless Action.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is raised only if it has a subscriber; otherwise the result is
                    // dropped. The args get the result wrapped in a one-element array, the caught
                    // exception or null, a cancelled flag that is false because no cancellation
                    // path exists, and the caller's userState.
                    if (this.PositionSquareOffCompleted != null) this.PositionSquareOffCompleted.Invoke(this, new PositionSquareOffCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Same flow as PositionSquareOffAsync, for the automatic square-off report. The in-process
        /// method is AutoPositionSquareoff and the remote operation is AutoPositionsqoff; both take
        /// the ten arguments in the same order, so a parameter change here has to be made on both
        /// branches.
        /// </summary>
        public void AutoPositionsqoffAsync(System.DateTime tdTrandate, System.DateTime tdMarketdate, double tnMinbrokerage, double tnBrokpercent, double tnBelowmktpercent, string tcSqoffmethod, int tnMinSquareoffdebit, int tnPreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllPositionSquareOff(this.CurrentUserObj).AutoPositionSquareoff(tdTrandate, tdMarketdate, tnMinbrokerage, tnBrokpercent, tnBelowmktpercent, tcSqoffmethod, tnMinSquareoffdebit, tnPreviousyear, tnIgnoresebimtf, tnSebimtfproductcode);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.AutoPositionsqoff(tdTrandate, tdMarketdate, tnMinbrokerage, tnBrokpercent, tnBelowmktpercent, tcSqoffmethod, tnMinSquareoffdebit, tnPreviousyear, tnIgnoresebimtf, tnSebimtfproductcode);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Handlers get a clsZipFile here, or null after a failure; the exception slot
                    // tells which case applies.
                    if (this.AutoPositionsqoffCompleted != null) this.AutoPositionsqoffCompleted.Invoke(this, new AutoPositionsqoffCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Result type is string rather than clsZipFile. lcXmlFileName and the brokerage and
        /// percentage values are forwarded in the same order on both branches.
        /// </summary>
        public void AutoPositionsqoffSaveAsync(System.DateTime tdDfTranDate, double tnMinBrok, double tnBrokPercentage, double tnSquareOFFValue, double tnBelowMktPercentage, string tcSquareOFFMethod, int tnIgnoreAmount, string lcXmlFileName, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Starts as null and stays null when the call throws, so a handler should look at
                // the exception before using the string.
                string mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllPositionSquareOff(this.CurrentUserObj).AutoPositionSquareOffSave(tdDfTranDate, tnMinBrok, tnBrokPercentage, tnSquareOFFValue, tnBelowMktPercentage, tcSquareOFFMethod, tnIgnoreAmount, lcXmlFileName);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.AutoPositionsqoffSave(tdDfTranDate, tnMinBrok, tnBrokPercentage, tnSquareOFFValue, tnBelowMktPercentage, tcSquareOFFMethod, tnIgnoreAmount, lcXmlFileName);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AutoPositionsqoffSaveCompleted != null) this.AutoPositionsqoffSaveCompleted.Invoke(this, new AutoPositionsqoffSaveCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Sends a file name and fund date to InsertTransitFunds in process or to InsertTransiFunds
        /// remotely (the two names are spelled differently) and reports the string result through
        /// InsertTransiFundsCompleted. It goes through bllPositionSquareOff, the same business
        /// class the square-off methods above use.
        /// </summary>
        public void InsertTransiFundsAsync(string fileName, System.DateTime fundDate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllPositionSquareOff(this.CurrentUserObj).InsertTransitFunds(fileName, fundDate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.InsertTransiFunds(fileName, fundDate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertTransiFundsCompleted != null) this.InsertTransiFundsCompleted.Invoke(this, new InsertTransiFundsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Needs only the transaction date; the reconcile result comes back as a clsZipFile through
        /// AutoposReconcileCompleted.
        /// </summary>
        public void AutoposReconcileAsync(System.DateTime tdTrandate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllPositionSquareOff(this.CurrentUserObj).Autoposreconcile(tdTrandate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.AutoposReconcile(tdTrandate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AutoposReconcileCompleted != null) this.AutoposReconcileCompleted.Invoke(this, new AutoposReconcileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// From here the in-process branch uses bllTransactionBook instead of bllPositionSquareOff,
        /// except in getScheduleAsync, while the remote branch keeps using the MainReports client.
        /// The settlement filter and date range pass through unchanged.
        /// </summary>
        public void getNBFCRegisterAsync(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getNBFCRegister(tcSettlementfilter, tdStartdate, tdEnddate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getNBFCRegister(tcSettlementfilter, tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNBFCRegisterCompleted != null) this.getNBFCRegisterCompleted.Invoke(this, new getNBFCRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Mirrors getNBFCRegisterAsync argument for argument, differing only in business method,
        /// service operation and completed event; the two share no code, so a change to one does
        /// not reach the other.
        /// </summary>
        public void getNotionalRegisterAsync(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getNotionalRegister(tcSettlementfilter, tdStartdate, tdEnddate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getNotionalRegister(tcSettlementfilter, tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNotionalRegisterCompleted != null) this.getNotionalRegisterCompleted.Invoke(this, new getNotionalRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Takes a date range only, with no settlement filter; the register comes back as a
        /// clsZipFile.
        /// </summary>
        public void getPledgeRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getPledgeRegister(tdStartdate, tdEnddate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getPledgeRegister(tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPledgeRegisterCompleted != null) this.getPledgeRegisterCompleted.Invoke(this, new getPledgeRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Besides the clsZipFile this report yields two file names, XMLFileName and ExpFileName.
        /// The thirteen inputs are forwarded in order on both branches, but the names sit at
        /// different positions: in process they are ref arguments placed after tnCustodian,
        /// remotely they are the first two arguments, as out.
        /// </summary>
        public void getCashEquivalentBalanceAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnMargin, int tnCustodian, int tnNewformat, int tnSummaryfile, string tcCommodityfirmnumber, int tnExcludepro, string tcOption, int tnIncludefdrandepi, int tnOnlcommodityclients, string tcExchangeOperation, int tnGrossDebtorsCreditors, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Set to string.Empty because the in-process call passes them by ref, and C#
                // requires a ref argument to be definitely assigned. If the call throws before
                // assigning them, the handler receives empty strings, not null.
                string XMLFileName = string.Empty;
                string ExpFileName = string.Empty;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        // Because the arguments are ref, the business method can read the names as
                        // well as replace them; here it always starts from empty strings.
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getCashEquivalentBalance(tdStartdate, tdEnddate, tnMargin, tnCustodian, ref XMLFileName, ref ExpFileName, tnNewformat, tnSummaryfile, tcCommodityfirmnumber, tnExcludepro, tcOption, tnIncludefdrandepi, tnOnlcommodityclients, tcExchangeOperation, tnGrossDebtorsCreditors);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The service client's signature puts the out parameters ahead of the
                        // inputs, which is why the two names lead this call.
                        mResult = serviceClient.getCashEquivalentBalance(out XMLFileName, out ExpFileName, tdStartdate, tdEnddate, tnMargin, tnCustodian, tnNewformat, tnSummaryfile, tcCommodityfirmnumber, tnExcludepro, tcOption, tnIncludefdrandepi, tnOnlcommodityclients, tcExchangeOperation, tnGrossDebtorsCreditors);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The array order, result then XMLFileName then ExpFileName, is all that tells
                    // the event args which value is which; swapping entries would swap what the
                    // handler sees.
                    if (this.getCashEquivalentBalanceCompleted != null) this.getCashEquivalentBalanceCompleted.Invoke(this, new getCashEquivalentBalanceCompletedEventArgs(new object[] {
                                    mResult,
                                    XMLFileName,
                                    ExpFileName}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Same date-range shape as getPledgeRegisterAsync, with a clsZipFile result and no extra
        /// outputs.
        /// </summary>
        public void getImportedPOAStkAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getImportedPOAStk(tdStartdate, tdEnddate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getImportedPOAStk(tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getImportedPOAStkCompleted != null) this.getImportedPOAStkCompleted.Invoke(this, new getImportedPOAStkCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Builds the register for a date range only. SaveDematReqRegisterAsync below instead takes
        /// a file name and returns a string.
        /// </summary>
        public void getDematRequestRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getDematRequestRegister(tdStartdate, tdEnddate);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getDematRequestRegister(tdStartdate, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDematRequestRegisterCompleted != null) this.getDematRequestRegisterCompleted.Invoke(this, new getDematRequestRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Adds tcOrderDataby, tnFileType, tncopies, tcfilename, OptionType and tnOnlyError to the
        /// date range and returns p_Output alongside the clsZipFile. In process p_Output is a ref
        /// argument placed just before tnOnlyError; remotely it is the first argument, as out.
        /// </summary>
        public void getDosPledgeRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOrderDataby, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnOnlyError, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts as string.Empty so it can go by ref; if the call fails first, this empty
                // string is what the handler finds in the second results slot.
                string p_Output = string.Empty;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getDosPledgeRegister(tdStartdate, tdEnddate, tcOrderDataby, tnFileType, tncopies, tcfilename, OptionType, ref p_Output, tnOnlyError);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getDosPledgeRegister(out p_Output, tdStartdate, tdEnddate, tcOrderDataby, tnFileType, tncopies, tcfilename, OptionType, tnOnlyError);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDosPledgeRegisterCompleted != null) this.getDosPledgeRegisterCompleted.Invoke(this, new getDosPledgeRegisterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Output}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Takes a transaction date and exchange book type ahead of the usual settlement filter and
        /// range. p_OutputType is the last argument, by ref, in process, and the first argument, as
        /// out, remotely.
        /// </summary>
        public void getDosNBFCRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getDosNBFCRegister(tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getDosNBFCRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // p_OutputType goes into the second slot of the results array, after mResult.
                    if (this.getDosNBFCRegisterCompleted != null) this.getDosNBFCRegisterCompleted.Invoke(this, new getDosNBFCRegisterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Same parameter list and output handling as getDosNBFCRegisterAsync; only the business
        /// method, service operation and completed event differ.
        /// </summary>
        public void getDosNotionalRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getDosNotionalRegister(tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getDosNotionalRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDosNotionalRegisterCompleted != null) this.getDosNotionalRegisterCompleted.Invoke(this, new getDosNotionalRegisterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Forwards the file name, transaction date and OptionType unchanged and reports a string,
        /// which stays null if the call throws.
        /// </summary>
        public void SaveDematReqRegisterAsync(string tcDematReqFile, System.DateTime tdTransactiondate, string OptionType, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).SaveDematReqRegister(tcDematReqFile, tdTransactiondate, OptionType);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.SaveDematReqRegister(tcDematReqFile, tdTransactiondate, OptionType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveDematReqRegisterCompleted != null) this.SaveDematReqRegisterCompleted.Invoke(this, new SaveDematReqRegisterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }), new object[0]);
            });
        }

        /// <summary>
        /// Unlike the other methods, this one goes through BLLPLPeriodicalBalance in process. Each
        /// tnEntire argument sits just before its filter string, and all seventeen inputs are
        /// forwarded as given. tcXMLFileName comes back as the last argument, by ref, in process
        /// and as the first argument, as out, remotely.
        /// </summary>
        public void getScheduleAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Must be definitely assigned for the ref call; after a failure the handler gets
                // string.Empty in the second slot.
                string tcXMLFileName = string.Empty;
                MainReportsServiceClient serviceClient;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLPLPeriodicalBalance(this.CurrentUserObj).getSchedule(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, ref tcXMLFileName);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getSchedule(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results carry the schedule as a clsZipFile followed by tcXMLFileName, in
                    // that order.
                    if (this.getScheduleCompleted != null) this.getScheduleCompleted.Invoke(this, new getScheduleCompletedEventArgs(new object[] {
                                    mResult,
                                    tcXMLFileName}, _Exception, false, userState));
                }), new object[0]);
            });
        }
    }
}
#pragma warning restore 1591
