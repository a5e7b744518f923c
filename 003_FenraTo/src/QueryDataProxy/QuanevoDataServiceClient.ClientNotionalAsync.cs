/*
 * Each method here starts one report or data operation on a background task and returns at once,
 * then reports the outcome through its own Completed event on the WPF dispatcher. Inside the task,
 * the TwoTier flag picks the path: either a business-layer object built with CurrentUserObj runs
 * in-process, or a service client from ServiceFactory makes the remote call. Any exception is
 * stored and not thrown. The result values, the stored error, a not-cancelled flag and the
 * caller's userState are then packed into event args and posted to the UI thread. Calls do not
 * wait for one another, so several can be running at once and may complete in any order.
 */
namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {


        /// <summary>
        /// Gathers the client-control report for the given dates, filters and exchange codes. The
        /// caller gets no Task back and must subscribe to GetDosClientControlCompleted before
        /// calling. The handler receives the zip result at index 0 and the output type at index 1.
        /// Because every argument is positional, adding or reordering a parameter means editing the
        /// signature and both calls below in step. The wrong order still compiles when neighbouring
        /// parameters share a type.
        /// </summary>
        public void GetDosClientControlAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips, object userState = null) {
            // The delegate captures the arguments and this. TwoTier and CurrentUserObj are read
            // when the task runs, not when the method is called, so changing them in between
            // changes which path is taken.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null on success. The event reports an error only when this holds the
                // caught exception.
                System.Exception _Exception = null;
                // Stays null if either path throws before assigning, so handlers see a null zip
                // result next to a non-null Error.
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                // Assigned only on the remote path, so the two-tier path never creates a service
                // client.
                QuanevoDataServiceClient client;
                // Starting the output string as empty means the event never carries null for it
                // when the call throws before assigning it.
                try {
                    // True runs the business layer in this process. False goes through the service
                    // proxy. Both branches feed the same two result variables, so the event is
                    // built the same way whichever path ran.
                    if (this.TwoTier) {
                        // In two-tier mode the business layer runs in-process with the current
                        // user object, and the output type comes back through a ref parameter in
                        // the middle of the argument list.
                        mResult = new BLL.bllClientControl(this.CurrentUserObj).GetDosClientControl(tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, ref p_OutputType, tnApprovedscrips);
                    } else {
                        // A new client is created for every call instead of reusing this instance,
                        // so calls running in parallel do not share a channel.
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote contract returns the same output as an out parameter placed
                        // first. Both argument lists must stay in the same order as the fields
                        // above, or values shift silently between positions.
                        mResult = client.GetDosClientControl(out p_OutputType, tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
                    }
                } catch (System.Exception ex) {
                    // Failures are captured rather than rethrown, so they never escape the
                    // background thread. They reach the caller only through the completed event's
                    // Error property, so handlers must check Error before reading the result.
                    _Exception = ex;
                }
                // Completion is marshalled onto the WPF UI thread, so handlers may touch controls
                // directly. This needs Application.Current to be non-null when Run finishes; the
                // same posting pattern is repeated in every worker below.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs on the UI thread when the posted action executes. If no
                    // handler is subscribed by then, the result and any captured exception are
                    // discarded with no other trace.
                    if ((this.GetDosClientControlCompleted != null)) {
                        // The object array order must match the indexes the event-args class
                        // reads: the zip result first, then the output type. The false argument
                        // marks the call as never cancelled.
                        this.GetDosClientControlCompleted(this, new GetDosClientControlCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Builds a client list for the given code and name ranges, filters and transaction date.
        /// The handler receives the zip result and the file name. It follows the same
        /// background-task pattern as the other operations, including the TwoTier switch.
        /// </summary>
        public void getClientListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string tcFileName = string.Empty;
                QuanevoDataServiceClient client;
                // Empty rather than null, so a failed call still reports a usable file name.
                try {
                    // The in-process path goes through bllNotionalProfitLossDer with the current
                    // user object. The file name comes back through the ref argument at the end.
                    if (this.TwoTier) {
                        mResult = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj).getClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate, ref tcFileName);
                    } else {
                        // A fresh service client is created for each remote call, as in every
                        // method here.
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The file name is an out parameter placed first here, but a ref parameter
                        // placed last in the local call.
                        mResult = client.getClientList(out tcFileName, _Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                    }
                } catch (System.Exception ex) {
                    // The error is kept for the event, and tcFileName keeps whatever value it held
                    // when the exception was thrown.
                    _Exception = ex;
                }
                // The result is posted with BeginInvoke and not Invoke, so the background task
                // does not wait for handlers to finish.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getClientListCompleted != null)) {
                        // The zip result goes at index 0 and the file name at index 1, matching
                        // what the event args read.
                        this.getClientListCompleted(this, new getClientListCompletedEventArgs(new object[] {
                                    mResult,
                                    tcFileName}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Takes the same thirteen inputs as getClientListAsync but has no file-name output. The
        /// handler reads only the zip result from index 0.
        /// </summary>
        public void getContConfPDFClientListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The argument list is identical to the remote call below, with no ref or
                        // out parameter, so both paths stay easy to compare.
                        mResult = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj).getContConfPDFClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // Same order as the local call. A parameter added to one must be added in
                        // the same position in the other.
                        mResult = client.getContConfPDFClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                    }
                } catch (System.Exception ex) {
                    // On failure mResult is still null and the event carries the exception.
                    _Exception = ex;
                }
                // Posted to the dispatcher, so a handler may update controls directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getContConfPDFClientListCompleted != null)) {
                        // This array has a single element because this operation returns nothing
                        // beyond the zip result.
                        this.getContConfPDFClientListCompleted(this, new getContConfPDFClientListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Runs the notional profit-and-loss report with client, scrip, having, transaction-type
        /// and settlement filters. IsSMS and userState are both optional and IsSMS comes first, so
        /// a caller who passes userState positionally must also pass IsSMS, or must name the
        /// argument.
        /// </summary>
        public void getNotionalProfitLossAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, bool tlIncludebf, bool tlOptionsatprevclose, bool IsSMS = false, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // All twelve values, including the two flags and IsSMS, are passed in the
                        // same order on both paths.
                        mResult = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj).getNotionalProfitLoss(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tlIncludebf, tlOptionsatprevclose, IsSMS);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote operation takes the same list with no extra outputs, so only
                        // the zip result reaches the handler.
                        mResult = client.getNotionalProfitLoss(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tlIncludebf, tlOptionsatprevclose, IsSMS);
                    }
                } catch (System.Exception ex) {
                    // As elsewhere, the exception is recorded and not rethrown.
                    _Exception = ex;
                }
                // Completion is marshalled to the UI thread through Application.Current.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getNotionalProfitLossCompleted != null)) {
                        this.getNotionalProfitLossCompleted(this, new getNotionalProfitLossCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Produces the notional profit-and-loss file for a client-code string and a criteria
        /// object. The criteria object is read on the background thread after this method returns,
        /// so the caller should not change it until the Completed event fires. Otherwise the
        /// operation may see a half-updated object.
        /// </summary>
        public void getNotionalProfitLossDosFileAsync(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // In two-tier mode the business object receives the same criteria instance
                        // the caller holds.
                        mResult = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj).getNotionalProfitLossDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote path passes the same two arguments through the service proxy.
                        mResult = client.getNotionalProfitLossDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored for the event.
                    _Exception = ex;
                }
                // The single-element result array is built on the UI thread inside this action.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getNotionalProfitLossDosFileCompleted != null)) {
                        this.getNotionalProfitLossDosFileCompleted(this, new getNotionalProfitLossDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Sends an email described by the parameter object. Nothing is returned, so the handler
        /// can only check Error and userState. As with other object arguments, the parameter object
        /// is read later on the background thread.
        /// </summary>
        public void SendEmailAsync(Model.EmailParameter _EmailParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                QuanevoDataServiceClient client;
                try {
                    // The TwoTier switch applies to sending mail in the same way as to the report
                    // queries.
                    if (this.TwoTier) {
                        // The local method name differs from the service operation name
                        // (SendEmailBll vs SendEmail). Both are called with the same parameter
                        // object.
                        new BLL.bllSMS(this.CurrentUserObj).SendEmailBll(_EmailParam);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        client.SendEmail(_EmailParam);
                    }
                } catch (System.Exception ex) {
                    // A failed send surfaces only as Error on SendEmailCompleted.
                    _Exception = ex;
                }
                // Even with no result, completion is still posted so handlers run on the UI
                // thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SendEmailCompleted != null)) {
                        // Plain AsyncCompletedEventArgs is used because there is no result to
                        // return.
                        this.SendEmailCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Asks for a report name that depends on the notional profit-and-loss criteria. The
        /// handler receives a string, which is null when the call failed.
        /// </summary>
        public void GetNotionalReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // A string rather than a zip result, unlike most operations here.
                string mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The local method name carries a Bll suffix; the remote operation is
                        // GetNotionalReportName.
                        mResult = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj).GetNotionalReportNameBll(objNotionalProfitLoss);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.GetNotionalReportName(objNotionalProfitLoss);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored, and mResult stays null.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetNotionalReportNameCompleted != null)) {
                        this.GetNotionalReportNameCompleted(this, new GetNotionalReportNameCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Retrieves stock-limit details for one transaction date. The handler receives the zip
        /// result at index 0 and the XML file name at index 1.
        /// </summary>
        public void getStockLimitDetailsAsync(System.DateTime tdTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string tcXmlFileName = string.Empty;
                QuanevoDataServiceClient client;
                // Empty, not null, if the call fails.
                try {
                    if (this.TwoTier) {
                        // Two-tier mode uses bllStockLimit, and the XML file name is filled
                        // through the trailing ref argument.
                        mResult = new BLL.bllStockLimit(this.CurrentUserObj).getStockLimitDetails(tdTransactionDate, ref tcXmlFileName);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote out parameter comes first, while the local ref parameter
                        // comes last.
                        mResult = client.getStockLimitDetails(out tcXmlFileName, tdTransactionDate);
                    }
                } catch (System.Exception ex) {
                    // tcXmlFileName stays empty if the failure came before it was set.
                    _Exception = ex;
                }
                // Both outputs are posted together to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getStockLimitDetailsCompleted != null)) {
                        this.getStockLimitDetailsCompleted(this, new getStockLimitDetailsCompletedEventArgs(new object[] {
                                    mResult,
                                    tcXmlFileName}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Fetches the depository list. The only argument is the optional userState, so every call
        /// asks for the same data.
        /// </summary>
        public void getDepositoryListAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The local method is getDepositorName while the remote one is
                        // getDepositoryList. Keep the two in step if either is renamed.
                        mResult = new BLL.bllBenificiaryToPool(this.CurrentUserObj).getDepositorName();
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDepositoryList();
                    }
                } catch (System.Exception ex) {
                    // Error is the only thing that tells a failed lookup apart from an empty
                    // result.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDepositoryListCompleted != null)) {
                        this.getDepositoryListCompleted(this, new getDepositoryListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Fetches clients for the given category through the beneficiary-to-pool business class,
        /// or through the same-named remote operation.
        /// </summary>
        public void GetNormalClientsAsync(string ClientCategory, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // ClientCategory is the only input, passed unchanged to both paths.
                        mResult = new BLL.bllBenificiaryToPool(this.CurrentUserObj).GetNormalClients(ClientCategory);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.GetNormalClients(ClientCategory);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored for the event.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetNormalClientsCompleted != null)) {
                        this.GetNormalClientsCompleted(this, new GetNormalClientsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Prepares the beneficiary-to-pool transfer data from settlement filters, holding and
        /// execution dates, depository and exchange settings. The local business method is
        /// GetBeneficiaryToPool and the remote operation is GetBeneficiaryToClient, so a search by
        /// one name will not find the other. The handler reads the zip result and the instruction
        /// string.
        /// </summary>
        public void GetBeneficiaryToClientAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, int tnUccInstruction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starting empty keeps the reported instruction string non-null when the call
                // fails.
                string tblInstruction = string.Empty;
                // Receives a second output from both paths that is never put into the event, so
                // callers cannot see it.
                string extraOutput;
                QuanevoDataServiceClient client;
                // Empty rather than null when the call fails.
                extraOutput = string.Empty;
                try {
                    if (this.TwoTier) {
                        // Two ref outputs sit mid-list in the local call: tblInstruction after
                        // ClientCategory, and extraOutput after tnCusaaccount.
                        mResult = new BLL.bllBenificiaryToPool(this.CurrentUserObj).GetBeneficiaryToPool(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, ref tblInstruction, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, ref extraOutput, tnUccInstruction);
                    } else {
                        // A new client is created per call, as in the other methods.
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote call places tblInstruction first and extraOutput second to
                        // last. Any new argument must be added in the matching position in both
                        // calls.
                        mResult = client.GetBeneficiaryToClient(out tblInstruction, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, out extraOutput, tnUccInstruction);
                    }
                } catch (System.Exception ex) {
                    // When the call fails, tblInstruction and extraOutput keep their starting
                    // empty values unless they were set before the throw.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetBeneficiaryToClientCompleted != null)) {
                        // Only the zip result and tblInstruction are reported, in that order.
                        this.GetBeneficiaryToClientCompleted(this, new GetBeneficiaryToClientCompletedEventArgs(new object[] {
                                    mResult,
                                    tblInstruction}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Exports the beneficiary-to-pool file using file names, certificate subject, DP code and
        /// many format switches. The handler receives the zip result and any warning text, which is
        /// empty when none was set.
        /// </summary>
        public void GetBenToPoolExportAsync(string ListFileName, string BentopoolFile, string serial, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string WarningMsg = string.Empty;
                QuanevoDataServiceClient client;
                // Empty rather than null, so callers can test for a warning without a null check,
                // even after a failure.
                try {
                    if (this.TwoTier) {
                        // WarningMsg is a ref parameter after tnCusaaccount here, and the first
                        // out parameter remotely.
                        mResult = new BLL.bllBenificiaryToPool(this.CurrentUserObj).GetBenToPoolExport(ListFileName, BentopoolFile, serial, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, ref WarningMsg, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                    } else {
                        // A new client is created per call, as in the other methods.
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote list matches the local one, except that WarningMsg moves from
                        // after tnCusaaccount to the front as an out parameter.
                        mResult = client.GetBenToPoolExport(out WarningMsg, ListFileName, BentopoolFile, serial, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored for the event.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetBenToPoolExportCompleted != null)) {
                        // The zip result goes at index 0 and the warning at index 1.
                        this.GetBenToPoolExportCompleted(this, new GetBenToPoolExportCompletedEventArgs(new object[] {
                                    mResult,
                                    WarningMsg}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Records slip-book usage for a book type, book number, slip book and exchange code. The
        /// handler receives a string result, which is null when the call failed.
        /// </summary>
        public void UpdateSlipBookNumberUsedAsync(int Used, string CBooktypeCode, int BookNumber, string slipBook, string ExchCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Stays null unless one of the two paths returns.
                string mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The same five arguments in the same order go to both paths.
                        mResult = new BLL.bllBenificiaryToPool(this.CurrentUserObj).UpdateSlipBookNumberUsed(Used, CBooktypeCode, BookNumber, slipBook, ExchCode);
                    } else {
                        // A new client is created per call.
                        client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.UpdateSlipBookNumberUsed(Used, CBooktypeCode, BookNumber, slipBook, ExchCode);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored for the event.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpdateSlipBookNumberUsedCompleted != null)) {
                        this.UpdateSlipBookNumberUsedCompleted(this, new UpdateSlipBookNumberUsedCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Lists transactions with the same filter set as getNotionalProfitLossAsync, plus an
        /// exchange code and client code and name ranges. Only the zip result is returned.
        /// </summary>
        public void getTransactionsAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, int tnStockExchangeCode, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                QuanevoDataServiceClient client;
                try {
                    if (this.TwoTier) {
                        // In two-tier mode this runs through bllTransactions, not the notional P&L
                        // business class.
                        mResult = new BLL.bllTransactions(this.CurrentUserObj).getTransactions(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tnStockExchangeCode, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                    } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote call passes the same fourteen arguments in the same order as
                        // the local one.
                        mResult = client.getTransactions(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tnStockExchangeCode, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored for the event.
                    _Exception = ex;
                }
                // Completion is posted to the UI thread like every other operation in the class.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getTransactionsCompleted != null)) {
                        this.getTransactionsCompleted(this, new getTransactionsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

    }
}
