using System;
using System.Collections.Generic;

namespace FenraTo.SystemSupportProxy {
    /// <remarks/>
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {

        private sealed partial class UnRecoEntriesState {
            /// <summary>
            /// Carries the outcome of an UnRecoEntries call until it can be raised as
            /// UnRecoEntriesCompleted; owner supplies the client and the caller's userState.
            /// </summary>
            internal sealed class UnRecoEntriesResult {
                public SystemSupportServiceClient.UnRecoEntriesState owner;
                public System.Exception _Exception;
                public string mResult;

                /// <summary>
                /// With no subscriber to UnRecoEntriesCompleted the result and any exception are
                /// silently dropped.
                /// </summary>
                public void RaiseCompleted() {
                    // The object array order is the order the event args expose as results, so
                    // mResult must stay first.
                    if (owner.client.UnRecoEntriesCompleted != null) owner.client.UnRecoEntriesCompleted(owner.client, new UnRecoEntriesCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the inputs of one getProdDesc request so Execute can run it and hand the outcome
        /// to the UI thread.
        /// </summary>
        private sealed class GetProdDescState {
            public SystemSupportServiceClient client;
            public object userState;

            /// <summary>
            /// Execute never throws: any failure from either path is stored on the completion
            /// object and delivered through the event instead.
            /// </summary>
            public void Execute() {
                // A fresh completion object per call keeps the results of overlapping requests
                // apart.
                SystemSupportServiceClient.GetProdDescState.GetProdDescResult completion = new SystemSupportServiceClient.GetProdDescState.GetProdDescResult();
                completion.owner = this;
                completion._Exception = null;
                // On failure mResult stays null, so handlers must check the exception before using
                // the result.
                completion.mResult = null;
                try {
                    // TwoTier runs the business logic in-process with the current user; otherwise
                    // the same request goes to the remote service.
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // A new service client is created for every request rather than reusing
                        // this instance.
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getProdDesc();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                // Posting with BeginInvoke raises the completed event on the UI thread, after
                // Execute has returned, and it is posted even when the call failed.
                // Application.Current must exist at this point.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetProdDescResult {
                public SystemSupportServiceClient.GetProdDescState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                /// <summary>
                /// The event is raised only if someone subscribed; the cancelled flag is always
                /// false.
                /// </summary>
                public void RaiseCompleted() {
                    if (owner.client.getProdDescCompleted != null) owner.client.getProdDescCompleted(owner.client, new getProdDescCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the option type and transaction date for a getScriptCode request.
        /// </summary>
        private sealed class GetScriptCodeState {
            public SystemSupportServiceClient client;
            public string tcOptionType;
            public System.DateTime tdtransdate;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetScriptCodeState.GetScriptCodeResult completion = new SystemSupportServiceClient.GetScriptCodeState.GetScriptCodeResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The remote proxy takes the same inputs but writes its second output into
                        // client.RoleButton.
                        completion.mResult = Service.getScriptCode(tcOptionType, tdtransdate, out client.RoleButton);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetScriptCodeResult {
                public SystemSupportServiceClient.GetScriptCodeState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    // The second result is client.RoleButton as it stands when the event is raised
                    // on the UI thread, not a value captured with this request.
                    if (owner.client.getScriptCodeCompleted != null) owner.client.getScriptCodeCompleted(owner.client, new getScriptCodeCompletedEventArgs(new object[] { mResult, owner.client.RoleButton }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the nine inputs of a SEBIMTFPos export request; the same order is passed to both
        /// paths.
        /// </summary>
        private sealed class SEBIMTFPosState {
            public SystemSupportServiceClient client;
            public string Exch;
            public string GrCode;
            public string grName;
            public int Settlement;
            public System.DateTime SaudaDate;
            public string FileName;
            public int prodCode;
            public string ScriptCode;
            public string tcOperation;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.SEBIMTFPosState.SEBIMTFPosResult completion = new SystemSupportServiceClient.SEBIMTFPosState.SEBIMTFPosResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.SEBIMTFPos(Exch, GrCode, grName, Settlement, SaudaDate, FileName, prodCode, ScriptCode, tcOperation);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class SEBIMTFPosResult {
                public SystemSupportServiceClient.SEBIMTFPosState owner;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    // mResult is a string here, unlike most requests in this file, which return a
                    // clsZipFile.
                    if (owner.client.SEBIMTFPosCompleted != null) owner.client.SEBIMTFPosCompleted(owner.client, new SEBIMTFPosCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the file name and book type for a getMarginDetails request.
        /// </summary>
        private sealed class GetMarginDetailsState {
            public SystemSupportServiceClient client;
            public string FileName;
            public string tcBooktype;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetMarginDetailsState.GetMarginDetailsResult completion = new SystemSupportServiceClient.GetMarginDetailsState.GetMarginDetailsResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getMarginDetails(FileName, tcBooktype);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetMarginDetailsResult {
                public SystemSupportServiceClient.GetMarginDetailsState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getMarginDetailsCompleted != null) owner.client.getMarginDetailsCompleted(owner.client, new getMarginDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a parameterless CollateralDet request; only the caller's userState travels with
        /// it.
        /// </summary>
        private sealed class CollateralDetState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.CollateralDetState.CollateralDetResult completion = new SystemSupportServiceClient.CollateralDetState.CollateralDetResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.CollateralDet();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class CollateralDetResult {
                public SystemSupportServiceClient.CollateralDetState owner;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    if (owner.client.CollateralDetCompleted != null) owner.client.CollateralDetCompleted(owner.client, new CollateralDetCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a request for the exchange list used by the client fund report.
        /// </summary>
        private sealed class GetExchMasterState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetExchMasterState.GetExchMasterResult completion = new SystemSupportServiceClient.GetExchMasterState.GetExchMasterResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getExchMaster();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetExchMasterResult {
                public SystemSupportServiceClient.GetExchMasterState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getExchMasterCompleted != null) owner.client.getExchMasterCompleted(owner.client, new getExchMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the exchange, date range and option flags for a client fund report request.
        /// </summary>
        private sealed class GetClientFundState {
            public SystemSupportServiceClient client;
            public string tcExch;
            public System.DateTime dtStartDate;
            public System.DateTime dtEndDate;
            public int tnFileGen;
            public string tcFileName;
            public int tnIgnoreFO;
            public int tnLedgerBal;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetClientFundState.GetClientFundResult completion = new SystemSupportServiceClient.GetClientFundState.GetClientFundResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // The two string outputs start empty, not null, so a handler still receives empty
                // strings if the call throws before assigning them.
                completion.cMemberCode = string.Empty;
                completion.datPath = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The proxy method takes the two out parameters first and the inputs after
                        // them, so the argument lists of the two paths differ in order.
                        completion.mResult = Service.getClientFund(out completion.cMemberCode, out completion.datPath, tcExch, dtStartDate, dtEndDate, tnFileGen, tcFileName, tnIgnoreFO, tnLedgerBal);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetClientFundResult {
                public SystemSupportServiceClient.GetClientFundState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string cMemberCode;
                public string datPath;

                public void RaiseCompleted() {
                    // Results are ordered fund data, member code, data path; handlers read them by
                    // that position.
                    if (owner.client.getClientFundCompleted != null) owner.client.getClientFundCompleted(owner.client, new getClientFundCompletedEventArgs(new object[] { mResult, cMemberCode, datPath }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds parallel lists of file names and file contents for CreateDAT; both lists are
        /// passed through unchanged.
        /// </summary>
        private sealed class CreateDATState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<string> lstFileName;
            public System.Collections.Generic.List<string> lstFileData;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.CreateDATState.CreateDATResult completion = new SystemSupportServiceClient.CreateDATState.CreateDATResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.CreateDAT(lstFileName, lstFileData);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class CreateDATResult {
                public SystemSupportServiceClient.CreateDATState owner;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    if (owner.client.CreateDATCompleted != null) owner.client.CreateDATCompleted(owner.client, new CreateDATCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the list of entries to be packed by CreateZip on the client fund side.
        /// </summary>
        private sealed class CreateZipState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<string> arr;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.CreateZipState.CreateZipResult completion = new SystemSupportServiceClient.CreateZipState.CreateZipResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.CreateZip(arr);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class CreateZipResult {
                public SystemSupportServiceClient.CreateZipState owner;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    if (owner.client.CreateZipCompleted != null) owner.client.CreateZipCompleted(owner.client, new CreateZipCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a request for the exchange list used by the active and inactive client screen.
        /// </summary>
        private sealed class GetExchForActInActState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetExchForActInActState.GetExchForActInActResult completion = new SystemSupportServiceClient.GetExchForActInActState.GetExchForActInActResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getExchForActInAct();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetExchForActInActResult {
                public SystemSupportServiceClient.GetExchForActInActState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getExchForActInActCompleted != null) owner.client.getExchForActInActCompleted(owner.client, new getExchForActInActCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a parameterless request for the active and inactive client list.
        /// </summary>
        private sealed class GetActInactClientState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetActInactClientState.GetActInactClientResult completion = new SystemSupportServiceClient.GetActInactClientState.GetActInactClientResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getActInactClient();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetActInactClientResult {
                public SystemSupportServiceClient.GetActInactClientState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getActInactClientCompleted != null) owner.client.getActInactClientCompleted(owner.client, new getActInactClientCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the file names to be zipped for the active and inactive client export.
        /// </summary>
        private sealed class CreateZipForActInactState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<string> lstFileName;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.CreateZipForActInactState.CreateZipForActInactResult completion = new SystemSupportServiceClient.CreateZipForActInactState.CreateZipForActInactResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.CreateZipForActInact(lstFileName);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class CreateZipForActInactResult {
                public SystemSupportServiceClient.CreateZipForActInactState owner;
                public System.Exception _Exception;
                public string mResult;

                public void RaiseCompleted() {
                    if (owner.client.CreateZipForActInactCompleted != null) owner.client.CreateZipForActInactCompleted(owner.client, new CreateZipForActInactCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds the firm list, selection filters and KRA and FATCA switches for a UCC export
        /// request.
        /// </summary>
        private sealed class CreateKraUccfileState {
            public SystemSupportServiceClient client;
            public System.Collections.Generic.List<Model.GetFirmMaster> lstFirm;
            public string tcxmlfilename;
            public string tcExportType;
            public int tnClientSelection;
            public int tnOnlyUnexported;
            public int tnEntireBranch;
            public string tcBranchcode;
            public string tcStartClient;
            public string tcEndClient;
            public int tnIgnoreInactivecl;
            public int tnonlyModified;
            public bool tlKra;
            public bool tlFatca;
            public string tcClientCategory;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.CreateKraUccfileState.CreateKraUccfileResult completion = new SystemSupportServiceClient.CreateKraUccfileState.CreateKraUccfileResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // The output file list starts null and stays null if the call fails before
                // assigning it.
                completion.lcOutFile = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The proxy expects the out parameter first, followed by the same inputs
                        // in the same order.
                        completion.mResult = Service.CreateKraUccfile(out completion.lcOutFile, lstFirm, tcxmlfilename, tcExportType, tnClientSelection, tnOnlyUnexported, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnIgnoreInactivecl, tnonlyModified, tlKra, tlFatca, tcClientCategory);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class CreateKraUccfileResult {
                public SystemSupportServiceClient.CreateKraUccfileState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public System.Collections.Generic.List<string> lcOutFile;

                public void RaiseCompleted() {
                    // Results are ordered export data, then the list of output files.
                    if (owner.client.CreateKraUccfileCompleted != null) owner.client.CreateKraUccfileCompleted(owner.client, new CreateKraUccfileCompletedEventArgs(new object[] { mResult, lcOutFile }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds every option of an interest calculation run, including GST accounts and client
        /// range filters, passed positionally to both paths.
        /// </summary>
        private sealed class InterestCalcState {
            public SystemSupportServiceClient client;
            public System.DateTime dtJournal;
            public System.DateTime dtStartDate;
            public System.DateTime dtEndDate;
            public double lnInterestAmt;
            public string lcSeriesCode;
            public string lcAccountCode;
            public int lnEntireBranch;
            public string lcBranchCode;
            public int lnSetOffExch;
            public string lcExchCode;
            public int lnExcludeDerivative;
            public int lnEntireFirm;
            public string lcFirmNum;
            public int lnSetOffCashAcc;
            public int lnEntireProduct;
            public int lnProductCode;
            public int lnCreditInterest;
            public string lcNarr1;
            public string lcNarr2;
            public string lcNarr3;
            public string lcNarr4;
            public int lnIgnoreFamily;
            public int lnFileGen;
            public int lnProductInterest;
            public string lcProductString;
            public string lnInterestFreq;
            public int lnIgnoreInactive;
            public int lnclearbalance;
            public int lnIgnoreMutualfund;
            public string tcBlockomgeo;
            public string tccgstaccount;
            public string tcsgstaccount;
            public string tcigstaccount;
            public string tcugstaccount;
            public int tnapplygst;
            public string tcProductcode;
            public string tcClientFilter;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcServicestate;
            public string tcIncomeIntoffsetaccount;
            public int tnreceiptonrealized;
            public int tnMarkettype;
            public int tnUsePaymentstop;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.InterestCalcState.InterestCalcResult completion = new SystemSupportServiceClient.InterestCalcState.InterestCalcResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // The three extra outputs start null and stay null on failure, so handlers must
                // check each before use.
                completion.vFileDetail = null;
                completion.GstIntDet = null;
                completion.JvImport = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The proxy takes all three out parameters first, then the inputs in the
                        // same relative order as the in-process call.
                        completion.mResult = Service.InterestCalc(out completion.vFileDetail, out completion.GstIntDet, out completion.JvImport, dtJournal, dtStartDate, dtEndDate, lnInterestAmt, lcSeriesCode, lcAccountCode, lnEntireBranch, lcBranchCode, lnSetOffExch, lcExchCode, lnExcludeDerivative, lnEntireFirm, lcFirmNum, lnSetOffCashAcc, lnEntireProduct, lnProductCode, lnCreditInterest, lcNarr1, lcNarr2, lcNarr3, lcNarr4, lnIgnoreFamily, lnFileGen, lnProductInterest, lcProductString, lnInterestFreq, lnIgnoreInactive, lnclearbalance, lnIgnoreMutualfund, tcBlockomgeo, tccgstaccount, tcsgstaccount, tcigstaccount, tcugstaccount, tnapplygst, tcProductcode, tcClientFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcServicestate, tcIncomeIntoffsetaccount, tnreceiptonrealized, tnMarkettype, tnUsePaymentstop);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class InterestCalcResult {
                public SystemSupportServiceClient.InterestCalcState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Model.clsZipFile vFileDetail;
                public Model.clsZipFile GstIntDet;
                public Model.clsZipFile JvImport;

                public void RaiseCompleted() {
                    // Results are ordered main result, file detail, GST interest detail, journal
                    // import; handlers read them by that position.
                    if (owner.client.InterestCalcCompleted != null) owner.client.InterestCalcCompleted(owner.client, new InterestCalcCompletedEventArgs(new object[] { mResult, vFileDetail, GstIntDet, JvImport }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a parameterless getDetails request for the interest calculation screen.
        /// </summary>
        private sealed class GetDetailsState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetDetailsState.GetDetailsResult completion = new SystemSupportServiceClient.GetDetailsState.GetDetailsResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The remote path writes its extra output into client.RoleButton on the
                        // shared client.
                        completion.mResult = Service.getDetails(out client.RoleButton);
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetDetailsResult {
                public SystemSupportServiceClient.GetDetailsState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    // The second result is read from client.RoleButton at raise time on the UI
                    // thread.
                    if (owner.client.getDetailsCompleted != null) owner.client.getDetailsCompleted(owner.client, new getDetailsCompletedEventArgs(new object[] { mResult, owner.client.RoleButton }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a parameterless request for the firm list used by interest calculation.
        /// </summary>
        private sealed class GetIntCalcFirmState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetIntCalcFirmState.GetIntCalcFirmResult completion = new SystemSupportServiceClient.GetIntCalcFirmState.GetIntCalcFirmResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getIntCalcFirm();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetIntCalcFirmResult {
                public SystemSupportServiceClient.GetIntCalcFirmState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getIntCalcFirmCompleted != null) owner.client.getIntCalcFirmCompleted(owner.client, new getIntCalcFirmCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a parameterless request for the branch list used by interest calculation.
        /// </summary>
        private sealed class GetIntCalcBranchState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetIntCalcBranchState.GetIntCalcBranchResult completion = new SystemSupportServiceClient.GetIntCalcBranchState.GetIntCalcBranchResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getIntCalcBranch();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetIntCalcBranchResult {
                public SystemSupportServiceClient.GetIntCalcBranchState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getIntCalcBranchCompleted != null) owner.client.getIntCalcBranchCompleted(owner.client, new getIntCalcBranchCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        /// <summary>
        /// Holds a parameterless request for the product list used by interest calculation.
        /// </summary>
        private sealed class GetIntCalcProductState {
            public SystemSupportServiceClient client;
            public object userState;

            public void Execute() {
                SystemSupportServiceClient.GetIntCalcProductState.GetIntCalcProductResult completion = new SystemSupportServiceClient.GetIntCalcProductState.GetIntCalcProductResult();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        completion.mResult = Service.getIntCalcProduct();
                    }
                }
                catch (Exception _Exception) {
                    completion._Exception = _Exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class GetIntCalcProductResult {
                public SystemSupportServiceClient.GetIntCalcProductState owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (owner.client.getIntCalcProductCompleted != null) owner.client.getIntCalcProductCompleted(owner.client, new getIntCalcProductCompletedEventArgs(new object[] { mResult }, _Exception, false, owner.userState));
                }
            }
        }

        private sealed partial class PendingCallState {
            /// <summary>
            /// Every request state keeps the client that raises the event and the caller's
            /// userState, which is handed back unchanged in the event args.
            /// </summary>
            public SystemSupportServiceClient client;
            public object userState;
        }
    }
}
