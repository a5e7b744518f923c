namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {

        /// <summary>
        /// Holds one GetDosClientControl request. It copies every argument into fields so Run can
        /// execute later, off the caller's stack.
        /// </summary>
        private sealed class GetDosClientControlWorker {
            public QuanevoDataServiceClient Client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcBackend;
            public string tcDbfalias;
            public string tcMainstring;
            public string tcSubstring;
            public int tnIgnorefirmnumber;
            public int tnIgnoresubbroker;
            public System.DateTime tdSpandate;
            public int tnApplycredit;
            public int tnIncludebenbalance;
            public System.DateTime tdPoadate;
            public string tcFirmfilter;
            public int tnEntireZone;
            public string tcZoneFilter;
            public int tnEntireRegion;
            public string tcRegionfilter;
            public int tnEntirebranch;
            public string tcBranchfilter;
            public string tcFirstExch;
            public string tcSecondExch;
            public string tcThirdExch;
            public string tcFourthExch;
            public string tnOrderBy;
            public int tnAscending;
            public string tcFilterBy;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcFirmname;
            public string tcFamilyfilter;
            public string tcSubgroupfilter;
            public string tcTeamleaderfilter;
            public string tcIntroducerfilter;
            public string tcRelmanagerfilter;
            public string tcDealerfilter;
            public System.DateTime tdMarketdate;
            public int tnUptodate;
            public string PreFinancialYear;
            public int tnApprovedscrips;
            /// <summary>
            /// Passed back unchanged in the completed event so the caller can match the callback to
            /// its request.
            /// </summary>
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetDosClientControlWorker.Outcome outcome = new GetDosClientControlWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Starting the output string as empty means the event never carries null for it
                // when the call throws before assigning it.
                outcome.p_OutputType = string.Empty;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote contract returns the same output as an out parameter placed
                        // first. Both argument lists must stay in the same order as the fields
                        // above, or values shift silently between positions.
                        outcome.mResult = client.GetDosClientControl(out outcome.p_OutputType, tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
                    }
                } catch (System.Exception ex) {
                    // Failures are captured rather than rethrown, so they never escape the
                    // background thread. They reach the caller only through the completed event's
                    // Error property, so handlers must check Error before reading the result.
                    outcome._Exception = ex;
                }
                // Completion is marshalled onto the WPF UI thread, so handlers may touch controls
                // directly. This needs Application.Current to be non-null when Run finishes; the
                // same posting pattern is repeated in every worker below.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            /// <summary>
            /// Carries the result, the output type and any exception from the worker thread to the
            /// UI-thread callback. It keeps the worker so it can reach the client's event and the
            /// userState.
            /// </summary>
            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetDosClientControlWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.GetDosClientControlCompleted != null)) {
                        // The object array order must match the indexes the event-args class
                        // reads: the zip result first, then the output type. The false argument
                        // marks the call as never cancelled.
                        this.Worker.Client.GetDosClientControlCompleted(this.Worker.Client, new GetDosClientControlCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.p_OutputType}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Holds one client-list request. The local path uses the derivatives notional P&amp;L
        /// business class.
        /// </summary>
        private sealed class GetClientListWorker {
            public QuanevoDataServiceClient Client;
            public int _Angleselection;
            public string _Ordercriteria;
            public string _Cashstring;
            public string _Fostring;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcClientfilter;
            public int tnPrintbouncedContract;
            public int tnOnlyFailure;
            public int tnMergedContract;
            public System.DateTime tdTransDate;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetClientListWorker.Outcome outcome = new GetClientListWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Empty rather than null, so a failed call still reports a usable file name.
                outcome.tcFileName = string.Empty;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The file name is an out parameter placed first here, but a ref parameter
                        // placed last in the local call.
                        outcome.mResult = client.getClientList(out outcome.tcFileName, _Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetClientListWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcFileName;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getClientListCompleted != null)) {
                        // The zip result goes at index 0 and the file name at index 1, matching
                        // what the event args read.
                        this.Worker.Client.getClientListCompleted(this.Worker.Client, new getClientListCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tcFileName}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes the same inputs as the client-list worker but has no file-name output, so its
        /// event carries only the zip result.
        /// </summary>
        private sealed class GetContConfPDFClientListWorker {
            public QuanevoDataServiceClient Client;
            public int _Angleselection;
            public string _Ordercriteria;
            public string _Cashstring;
            public string _Fostring;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcClientfilter;
            public int tnPrintbouncedContract;
            public int tnOnlyFailure;
            public int tnMergedContract;
            public System.DateTime tdTransDate;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetContConfPDFClientListWorker.Outcome outcome = new GetContConfPDFClientListWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.getContConfPDFClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetContConfPDFClientListWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getContConfPDFClientListCompleted != null)) {
                        // This array has a single element because this operation returns nothing
                        // beyond the zip result.
                        this.Worker.Client.getContConfPDFClientListCompleted(this.Worker.Client, new getContConfPDFClientListCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Notional P&amp;L request. IsSMS is forwarded unchanged to both the local and the remote
        /// path.
        /// </summary>
        private sealed class GetNotionalProfitLossWorker {
            public QuanevoDataServiceClient Client;
            public int tnAngleselection;
            public string tcClientfilter;
            public string tcScripfilter;
            public string tcCashhavingfilter;
            public string tcFohavingfilter;
            public string tcCashTransactiontype;
            public string tcFoTransactiontype;
            public string tcCashsettlementfilter;
            public string tcFosettlementfilter;
            public bool tlIncludebf;
            public bool tlOptionsatprevclose;
            public bool IsSMS;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetNotionalProfitLossWorker.Outcome outcome = new GetNotionalProfitLossWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.getNotionalProfitLoss(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tlIncludebf, tlOptionsatprevclose, IsSMS);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetNotionalProfitLossWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getNotionalProfitLossCompleted != null)) {
                        this.Worker.Client.getNotionalProfitLossCompleted(this.Worker.Client, new getNotionalProfitLossCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Notional P&amp;L file request. The filter criteria object is passed by reference on the
        /// local path and serialized on the remote path.
        /// </summary>
        private sealed class GetNotionalProfitLossDosFileWorker {
            public QuanevoDataServiceClient Client;
            public string Clientcodes;
            public Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetNotionalProfitLossDosFileWorker.Outcome outcome = new GetNotionalProfitLossDosFileWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.getNotionalProfitLossDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetNotionalProfitLossDosFileWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getNotionalProfitLossDosFileCompleted != null)) {
                        this.Worker.Client.getNotionalProfitLossDosFileCompleted(this.Worker.Client, new getNotionalProfitLossDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fire-and-forget email send with no result value. Completion carries only the exception
        /// and the userState.
        /// </summary>
        private sealed class SendEmailWorker {
            public QuanevoDataServiceClient Client;
            public Model.EmailParameter _EmailParam;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                SendEmailWorker.Outcome outcome = new SendEmailWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        client.SendEmail(_EmailParam);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.SendEmailWorker Worker;
                public System.Exception _Exception;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.SendEmailCompleted != null)) {
                        // Plain AsyncCompletedEventArgs is used because there is no result to
                        // return.
                        this.Worker.Client.SendEmailCompleted(this.Worker.Client, new System.ComponentModel.AsyncCompletedEventArgs(this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Returns only a report name string, never a zip file.
        /// </summary>
        private sealed class GetNotionalReportNameWorker {
            public QuanevoDataServiceClient Client;
            public Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetNotionalReportNameWorker.Outcome outcome = new GetNotionalReportNameWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.GetNotionalReportName(objNotionalProfitLoss);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetNotionalReportNameWorker Worker;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.GetNotionalReportNameCompleted != null)) {
                        this.Worker.Client.GetNotionalReportNameCompleted(this.Worker.Client, new GetNotionalReportNameCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Stock limit request. Besides the zip result it returns the name of an XML file.
        /// </summary>
        private sealed class GetStockLimitDetailsWorker {
            public QuanevoDataServiceClient Client;
            public System.DateTime tdTransactionDate;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetStockLimitDetailsWorker.Outcome outcome = new GetStockLimitDetailsWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Empty, not null, if the call fails.
                outcome.tcXmlFileName = string.Empty;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote out parameter comes first, while the local ref parameter
                        // comes last.
                        outcome.mResult = client.getStockLimitDetails(out outcome.tcXmlFileName, tdTransactionDate);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetStockLimitDetailsWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcXmlFileName;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getStockLimitDetailsCompleted != null)) {
                        this.Worker.Client.getStockLimitDetailsCompleted(this.Worker.Client, new getStockLimitDetailsCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tcXmlFileName}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Takes no inputs apart from userState.
        /// </summary>
        private sealed class GetDepositoryListWorker {
            public QuanevoDataServiceClient Client;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetDepositoryListWorker.Outcome outcome = new GetDepositoryListWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.getDepositoryList();
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetDepositoryListWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getDepositoryListCompleted != null)) {
                        this.Worker.Client.getDepositoryListCompleted(this.Worker.Client, new getDepositoryListCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// ClientCategory is forwarded unchanged to both paths.
        /// </summary>
        private sealed class GetNormalClientsWorker {
            public QuanevoDataServiceClient Client;
            public string ClientCategory;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetNormalClientsWorker.Outcome outcome = new GetNormalClientsWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.GetNormalClients(ClientCategory);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetNormalClientsWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.GetNormalClientsCompleted != null)) {
                        this.Worker.Client.GetNormalClientsCompleted(this.Worker.Client, new GetNormalClientsCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Beneficiary-to-pool request. The local business method is GetBeneficiaryToPool, but the
        /// service operation and the event are named GetBeneficiaryToClient.
        /// </summary>
        private sealed class GetBeneficiaryToClientWorker {
            public QuanevoDataServiceClient Client;
            public int tnDatasessionid;
            public string tcCashsettlementfilter;
            public string tcPhysicalsettlementfilter;
            public string tcDematsettlementfilter;
            public System.DateTime tdHoldingupto;
            public string tcDpid;
            public int tnProductpickup;
            public int tnNotionalentries;
            public string tcDepository;
            public string tcFilepath;
            public System.DateTime tdTransactiondate;
            public string tcTransfercritieria;
            public string tcBackend;
            public System.DateTime tdExecutiondate;
            public string ClientCategory;
            public int tnIgnoreSpanclient;
            public int tnOfferforbuy;
            public string tcScripcode;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public int tnIgnorePledgeqty;
            public System.DateTime tdPledgedate;
            public int tnCusaaccount;
            public int tnUccInstruction;
            public object userState;

            public void Run() {
                // Receives a second output from both paths that is never put into the event, so
                // callers cannot see it.
                string extraOutput;
                QuanevoDataServiceClient client;
                GetBeneficiaryToClientWorker.Outcome outcome = new GetBeneficiaryToClientWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Empty rather than null when the call fails.
                outcome.tblInstruction = string.Empty;
                extraOutput = string.Empty;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote call places tblInstruction first and extraOutput second to
                        // last. Any new argument must be added in the matching position in both
                        // calls.
                        outcome.mResult = client.GetBeneficiaryToClient(out outcome.tblInstruction, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, out extraOutput, tnUccInstruction);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetBeneficiaryToClientWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tblInstruction;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.GetBeneficiaryToClientCompleted != null)) {
                        // Only the zip result and tblInstruction are reported, in that order.
                        this.Worker.Client.GetBeneficiaryToClientCompleted(this.Worker.Client, new GetBeneficiaryToClientCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tblInstruction}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Export request for beneficiary-to-pool transfers. Besides the zip result it returns a
        /// warning message.
        /// </summary>
        private sealed class GetBenToPoolExportWorker {
            public QuanevoDataServiceClient Client;
            public string ListFileName;
            public string BentopoolFile;
            public string serial;
            public string tcCertificatesubject;
            public string tcDpcode;
            public int tnDirectexport;
            public int tndatasessionid;
            public System.DateTime tdExecutiondate;
            public string tcOperation;
            public string tcTransfercriteria;
            public int tnEdpmversion;
            public int tnSpeedeexport;
            public int tnPrefixformat;
            public string tcTransferreasoncode;
            public string tctransfer;
            public int tnPhysicaltransfer;
            public int tnOfferforbuy;
            public int tnCusaaccount;
            public string tcNseXmlfile;
            public int tnEasiformat;
            public int tnUccFormat;
            public int tnBlockwithearlypayin;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetBenToPoolExportWorker.Outcome outcome = new GetBenToPoolExportWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Empty rather than null, so callers can test for a warning without a null check,
                // even after a failure.
                outcome.WarningMsg = string.Empty;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.GetBenToPoolExport(out outcome.WarningMsg, ListFileName, BentopoolFile, serial, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetBenToPoolExportWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string WarningMsg;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.GetBenToPoolExportCompleted != null)) {
                        // The zip result goes at index 0 and the warning at index 1.
                        this.Worker.Client.GetBenToPoolExportCompleted(this.Worker.Client, new GetBenToPoolExportCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.WarningMsg}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Update request for slip book usage. The result is a string, not a zip file.
        /// </summary>
        private sealed class UpdateSlipBookNumberUsedWorker {
            public QuanevoDataServiceClient Client;
            public int Used;
            public string CBooktypeCode;
            public int BookNumber;
            public string slipBook;
            public string ExchCode;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                UpdateSlipBookNumberUsedWorker.Outcome outcome = new UpdateSlipBookNumberUsedWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.UpdateSlipBookNumberUsed(Used, CBooktypeCode, BookNumber, slipBook, ExchCode);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.UpdateSlipBookNumberUsedWorker Worker;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.UpdateSlipBookNumberUsedCompleted != null)) {
                        this.Worker.Client.UpdateSlipBookNumberUsedCompleted(this.Worker.Client, new UpdateSlipBookNumberUsedCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Transaction query request. Its filters overlap the notional P&amp;L worker and add an
        /// exchange code and client code and name ranges.
        /// </summary>
        private sealed class GetTransactionsWorker {
            public QuanevoDataServiceClient Client;
            public int tnAngleselection;
            public string tcClientfilter;
            public string tcScripfilter;
            public string tcCashhavingfilter;
            public string tcFohavingfilter;
            public string tcCashTransactiontype;
            public string tcFoTransactiontype;
            public string tcCashsettlementfilter;
            public string tcFosettlementfilter;
            public int tnStockExchangeCode;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public object userState;

            public void Run() {
                QuanevoDataServiceClient client;
                GetTransactionsWorker.Outcome outcome = new GetTransactionsWorker.Outcome();
                outcome.Worker = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (this.Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        client = ServiceFactory.CreateQuanevoDataClient();
                        outcome.mResult = client.getTransactions(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tnStockExchangeCode, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                    }
                } catch (System.Exception ex) {
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.RaiseCompleted));
            }

            internal sealed class Outcome {
                public QuanevoDataServiceClient.GetTransactionsWorker Worker;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.Worker.Client.getTransactionsCompleted != null)) {
                        this.Worker.Client.getTransactionsCompleted(this.Worker.Client, new getTransactionsCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Worker.userState));
                    }
                }
            }
        }

        private sealed partial class GetNotionalProfitLossDosFileExcelWorker {
            /// <summary>
            /// Holds the request fields for the Excel variant of the notional P&amp;L file. Its Run
            /// method is defined in another part of this partial class.
            /// </summary>
            public QuanevoDataServiceClient Client;
            public string ClientCode;
            public Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria;
            public object userState;
        }
    }
}
