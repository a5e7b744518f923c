/*
 * Carries out individual report, audit and profile requests for the MIS reports client and returns
 * their outcomes through the client's completion events. A call object is filled with the
 * request's arguments, its owning client and an opaque caller state. Its Run method picks a path
 * from the client's TwoTier flag: in that mode it builds a business-logic class with the client's
 * current user object and calls it in process; otherwise it gets a fresh service client from
 * ServiceFactory and calls the remote operation. An exception from either path is caught and kept
 * rather than thrown. Run then posts a paired completion object to the WPF application dispatcher,
 * whose RaiseCompleted wraps the result, any extra output value and the caught error into event
 * arguments and raises the matching client event when a handler is attached.
 */
namespace FenraTo.MISReportProxy {
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        /// <summary>
        /// Holds one institutional market difference request. Set every public field before calling
        /// Run, because Run reads them directly and passes them unchanged to whichever path it
        /// takes.
        /// </summary>
        private sealed class InstitutionalMarketDifferenceCall {
            
            /// <summary>
            /// The owning client. Run reads its TwoTier flag and CurrentUserObj, and the completion
            /// raises the event with this client as sender, so it must be non-null before Run.
            /// </summary>
            public MISReportsServiceClient Client;

            public int tnEntireexchange;

            public string tcExchangecode;

            public int tnEntirebooktype;

            public string tcBooktypecode;

            public int tnStartsettlement;

            public int tnEndsettlement;

            /// <summary>
            /// This date-mode value is a float, unlike tnEntrireDate in BusinessVolumeCall and
            /// DosBusinessVolumeCall, which are int. It is passed as-is to both the in-process and
            /// the remote method.
            /// </summary>
            public float tnEntrireDate;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            /// <summary>
            /// Caller-supplied token that Run never inspects. It is handed back unchanged in the
            /// completed event arguments so a handler can tell which request finished.
            /// </summary>
            public object userState;

            public InstitutionalMarketDifferenceCall() {
            }

            /// <summary>
            /// Makes the request synchronously on whatever thread runs this method. Errors from the
            /// request itself do not escape; success or failure is delivered only through the
            /// posted RaiseCompleted.
            /// </summary>
            public void Run() {
                // Used only on the remote path and assigned only when TwoTier is false.
                MISReportsServiceClient serviceClient;
                // The completion starts with a null result and a null error. If the chosen method
                // throws, for example because the service call raises an exception, mResult stays
                // null and _Exception holds the error.
                FenraTo.MISReportProxy.MISReportsServiceClient.InstitutionalMarketDifferenceCall.InstitutionalMarketDifferenceCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.InstitutionalMarketDifferenceCall.InstitutionalMarketDifferenceCompletion();
                // This back-reference lets RaiseCompleted reach the client and userState after Run
                // has returned.
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // TwoTier mode skips the service and runs bllActualProLoss in this process,
                    // scoped to the client's CurrentUserObj. The in-process method name differs
                    // from the service operation name, but both take the same nine arguments in
                    // the same order.
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllActualProLoss(Client.CurrentUserObj).getInstitutionalMArketDiffr(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tnEntrireDate, tdStartdate, tdEnddate);
                    }
                    else {
                        // Otherwise a new service client is obtained from ServiceFactory for this
                        // single request instead of reusing Client, and the remote operation is
                        // called on it.
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getInstitutionalMarketDifference(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tnEntrireDate, tdStartdate, tdEnddate);
                    }
                }
                catch (System.Exception ex) {
                    // Catching here turns any failure from either path into data for the completed
                    // event instead of an exception on this thread. mResult stays null because its
                    // assignment never completed.
                    completion._Exception = ex;
                }
                // RaiseCompleted is queued to the WPF application's dispatcher, so handlers run on
                // that dispatcher's thread and may touch UI objects. This line sits outside the
                // try, so an error while posting is not captured in _Exception and propagates from
                // Run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            /// <summary>
            /// Holds the outcome of one finished request. The Call back-reference supplies the
            /// client and userState, and the other fields hold what Run captured.
            /// </summary>
            internal sealed class InstitutionalMarketDifferenceCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.InstitutionalMarketDifferenceCall Call;

                public System.Exception _Exception;

                /// <summary>
                /// Report payload returned by either path, or null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public InstitutionalMarketDifferenceCompletion() {
                }

                /// <summary>
                /// Raises the client's completed event only when a handler is subscribed. With no
                /// subscriber, nothing else happens with the result or the error.
                /// </summary>
                public void RaiseCompleted() {
                    if ((Call.Client.getInstitutionalMarketDifferenceCompleted != null)) {
                        // The results array is positional and here holds only the payload. It is
                        // followed by the captured error, a false cancelled flag and the caller's
                        // userState.
                        Call.Client.getInstitutionalMarketDifferenceCompleted(Call.Client, new getInstitutionalMarketDifferenceCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one business volume request built from exchange and product strings plus a date
        /// range, and follows the same run-and-post flow as the institutional market difference
        /// call.
        /// </summary>
        private sealed class BusinessVolumeCall {
            
            /// <summary>
            /// Supplies TwoTier, CurrentUserObj and the BusinessVolumeCompleted event, so it must
            /// be set before Run.
            /// </summary>
            public MISReportsServiceClient Client;

            public string tcExchangeString;

            public string tcProductString;

            /// <summary>
            /// Integer date-mode argument passed unchanged to both paths. Compare the float field
            /// of the same name in InstitutionalMarketDifferenceCall.
            /// </summary>
            public int tnEntrireDate;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public object userState;

            public BusinessVolumeCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.BusinessVolumeCall.BusinessVolumeCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.BusinessVolumeCall.BusinessVolumeCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // In TwoTier mode this request is served by the same bllActualProLoss class
                    // used for the institutional market difference report, constructed fresh for
                    // the current user.
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllActualProLoss(Client.CurrentUserObj).BusinessVolume(tcExchangeString, tcProductString, tnEntrireDate, tdStartdate, tdEnddate);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.BusinessVolume(tcExchangeString, tcProductString, tnEntrireDate, tdStartdate, tdEnddate);
                    }
                }
                catch (System.Exception ex) {
                    // A failure here leaves mResult null and reports the exception through
                    // BusinessVolumeCompleted.
                    completion._Exception = ex;
                }
                // Posted whether the call succeeded or failed, so a handler subscribed at dispatch
                // time hears back once for this Run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class BusinessVolumeCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.BusinessVolumeCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public BusinessVolumeCompletion() {
                }

                /// <summary>
                /// Subscription is checked when the dispatcher runs this method, not when Run
                /// started. A handler attached after Run but before the queued item is processed
                /// still receives the result.
                /// </summary>
                public void RaiseCompleted() {
                    if ((Call.Client.BusinessVolumeCompleted != null)) {
                        Call.Client.BusinessVolumeCompleted(Call.Client, new BusinessVolumeCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one DosBusinessVolume request that yields an output-type string besides the report
        /// payload. The file type, copy count, file name, option type and report output fields are
        /// forwarded unchanged.
        /// </summary>
        private sealed class DosBusinessVolumeCall {
            
            public MISReportsServiceClient Client;

            public int tnEntireexchange;

            public int tnEntireProduct;

            public string tcProductCode;

            public string tcProdDesc;

            public string tcExchangecode;

            public int tnEntrireDate;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public int tnFileType;

            public int tncopies;

            public string tcfilename;

            public string OptionType;

            public string tcReportOutput;

            public object userState;

            public DosBusinessVolumeCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.DosBusinessVolumeCall.DosBusinessVolumeCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.DosBusinessVolumeCall.DosBusinessVolumeCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // p_OutputType starts as an empty string, so the event carries an empty value
                // rather than null when the call throws before writing it. The in-process method,
                // which takes the field by ref, also sees empty text as its incoming value.
                completion.p_OutputType = string.Empty;
                try {
                    if (Client.TwoTier) {
                        // The in-process method takes the output type as a trailing ref parameter
                        // and writes it straight into the completion's field, so it travels with
                        // the result.
                        completion.mResult = new BLL.bllActualProLoss(Client.CurrentUserObj).DosBusinessVolume(tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, ref completion.p_OutputType);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The service method takes the output type as a leading out parameter
                        // instead, so the argument order differs from the in-process call. Keep
                        // both argument lists in step when either signature changes.
                        completion.mResult = serviceClient.DosBusinessVolume(out completion.p_OutputType, tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    // Whatever the chosen method had already written to p_OutputType before
                    // throwing stays in the completion and is sent with the error.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class DosBusinessVolumeCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.DosBusinessVolumeCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                /// <summary>
                /// Second output of the request. It stays empty if neither method wrote it.
                /// </summary>
                public string p_OutputType;

                public DosBusinessVolumeCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.DosBusinessVolumeCompleted != null)) {
                        // The payload goes first and the output type second in the positional
                        // results array.
                        Call.Client.DosBusinessVolumeCompleted(Call.Client, new DosBusinessVolumeCompletedEventArgs(new object[] {
                                        mResult,
                                        p_OutputType}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one audit collateral details request over an audit date range, with the
        /// account-or-operator selector, account code, tnIgnoreacctopname and tnCollType values.
        /// </summary>
        private sealed class AuditCollateralDetailsCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdAuditstartdate;

            public System.DateTime tdAuditenddate;

            public int tnAcctorOperator;

            public string tcAccountcode;

            public int tnIgnoreacctopname;

            public int tnCollType;

            public object userState;

            public AuditCollateralDetailsCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.AuditCollateralDetailsCall.AuditCollateralDetailsCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.AuditCollateralDetailsCall.AuditCollateralDetailsCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // TwoTier mode uses bllAuditAcGeneralDtls, the same business-logic class
                        // that serves the Fatca, jobbing and delivery audit calls below.
                        completion.mResult = new BLL.bllAuditAcGeneralDtls(Client.CurrentUserObj).getAuditCollateralDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, tnCollType);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getAuditCollateralDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, tnCollType);
                    }
                }
                catch (System.Exception ex) {
                    // A failure leaves mResult null and is reported through
                    // getAuditCollateralDetailsCompleted rather than thrown to the caller of Run.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class AuditCollateralDetailsCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.AuditCollateralDetailsCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public AuditCollateralDetailsCompletion() {
                }

                public void RaiseCompleted() {
                    // Only the payload is returned for this request, so the results array has a
                    // single entry.
                    if ((Call.Client.getAuditCollateralDetailsCompleted != null)) {
                        Call.Client.getAuditCollateralDetailsCompleted(Call.Client, new getAuditCollateralDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one audit transaction changes request. Its fields use a v prefix and add exchange,
        /// book type, settlement and operation filter strings to the usual date range and account
        /// selectors.
        /// </summary>
        private sealed class AuditTransactionChangesCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime vAuditStartDate;

            public System.DateTime vAuditEndDate;

            public int vOperator;

            public string vAccountFilter;

            public int vIgnoreAcctOpnName;

            public int vAcctorOperator;

            public string vExchangeFilter;

            public string vBookTypeFilter;

            public string vSettlementFilter;

            public string vOperation;

            public object userState;

            public AuditTransactionChangesCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.AuditTransactionChangesCall.AuditTransactionChangesCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.AuditTransactionChangesCall.AuditTransactionChangesCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In TwoTier mode this request is served by bllAuditBranchMaster, not the
                        // bllAuditAcGeneralDtls class used by the neighbouring audit calls. The
                        // ten arguments go to both paths in the same order.
                        completion.mResult = new BLL.bllAuditBranchMaster(Client.CurrentUserObj).getAuditTransactionChanges(vAuditStartDate, vAuditEndDate, vOperator, vAccountFilter, vIgnoreAcctOpnName, vAcctorOperator, vExchangeFilter, vBookTypeFilter, vSettlementFilter, vOperation);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The remote path receives the filter strings exactly as set. Run does not
                        // check them for null or empty.
                        completion.mResult = serviceClient.getAuditTransactionChanges(vAuditStartDate, vAuditEndDate, vOperator, vAccountFilter, vIgnoreAcctOpnName, vAcctorOperator, vExchangeFilter, vBookTypeFilter, vSettlementFilter, vOperation);
                    }
                }
                catch (System.Exception ex) {
                    // The exception is kept for getAuditTransactionChangesCompleted, and mResult
                    // stays null.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class AuditTransactionChangesCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.AuditTransactionChangesCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public AuditTransactionChangesCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getAuditTransactionChangesCompleted != null)) {
                        Call.Client.getAuditTransactionChangesCompleted(Call.Client, new getAuditTransactionChangesCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one Fatca audit details request. It has the same date range, selector, account
        /// code and tnIgnoreacctopname fields as the collateral call but no collateral type.
        /// </summary>
        private sealed class AuditFatcaDetailsCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdAuditstartdate;

            public System.DateTime tdAuditenddate;

            public int tnAcctorOperator;

            public string tcAccountcode;

            public int tnIgnoreacctopname;

            public object userState;

            public AuditFatcaDetailsCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.AuditFatcaDetailsCall.AuditFatcaDetailsCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.AuditFatcaDetailsCall.AuditFatcaDetailsCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllAuditAcGeneralDtls(Client.CurrentUserObj).getAuditFatcaDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The remote path takes the same five arguments in the same order as the
                        // in-process method.
                        completion.mResult = serviceClient.getAuditFatcaDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class AuditFatcaDetailsCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.AuditFatcaDetailsCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public AuditFatcaDetailsCompletion() {
                }

                public void RaiseCompleted() {
                    // Raises getAuditFatcaDetailsCompleted only if a handler is attached when the
                    // dispatcher runs this method.
                    if ((Call.Client.getAuditFatcaDetailsCompleted != null)) {
                        Call.Client.getAuditFatcaDetailsCompleted(Call.Client, new getAuditFatcaDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one jobbing audit request. Its fields match AuditDeliveryDtlsCall exactly; the two
        /// differ only in the methods Run calls and the event raised.
        /// </summary>
        private sealed class AuditJobbingDtlsCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdAuditstartdate;

            public System.DateTime tdAuditenddate;

            public int tnAcctorOperator;

            public string tcAccountcode;

            public string tcOptionType;

            public object userState;

            public AuditJobbingDtlsCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.AuditJobbingDtlsCall.AuditJobbingDtlsCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.AuditJobbingDtlsCall.AuditJobbingDtlsCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Both paths receive tcOptionType in last position. Whatever the caller
                        // set, including null, is forwarded without a check.
                        completion.mResult = new BLL.bllAuditAcGeneralDtls(Client.CurrentUserObj).getAuditJobbingDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getAuditJobbingDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class AuditJobbingDtlsCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.AuditJobbingDtlsCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public AuditJobbingDtlsCompletion() {
                }

                public void RaiseCompleted() {
                    // Raises getAuditJobbingDtlsCompleted, so results reach only handlers wired to
                    // the jobbing event.
                    if ((Call.Client.getAuditJobbingDtlsCompleted != null)) {
                        Call.Client.getAuditJobbingDtlsCompleted(Call.Client, new getAuditJobbingDtlsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one delivery audit request, shaped like the jobbing audit call.
        /// </summary>
        private sealed class AuditDeliveryDtlsCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdAuditstartdate;

            public System.DateTime tdAuditenddate;

            public int tnAcctorOperator;

            public string tcAccountcode;

            public string tcOptionType;

            public object userState;

            public AuditDeliveryDtlsCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.AuditDeliveryDtlsCall.AuditDeliveryDtlsCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.AuditDeliveryDtlsCall.AuditDeliveryDtlsCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The in-process path uses bllAuditAcGeneralDtls with the current user
                        // object, like the other account audit calls.
                        completion.mResult = new BLL.bllAuditAcGeneralDtls(Client.CurrentUserObj).getAuditDeliveryDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getAuditDeliveryDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class AuditDeliveryDtlsCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.AuditDeliveryDtlsCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public AuditDeliveryDtlsCompletion() {
                }

                public void RaiseCompleted() {
                    // Raises getAuditDeliveryDtlsCompleted, so a handler wired to the jobbing
                    // event will not see this result.
                    if ((Call.Client.getAuditDeliveryDtlsCompleted != null)) {
                        Call.Client.getAuditDeliveryDtlsCompleted(Call.Client, new getAuditDeliveryDtlsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one getFirmTurnplusbrok request with fifteen filter arguments. Besides the
        /// payload, the request also returns a file name string that ends up in tcXMLFileName.
        /// </summary>
        private sealed class FirmTurnplusbrokCall {
            
            public MISReportsServiceClient Client;

            public int tnAngleselection;

            public int tnEntireExchange;

            public string tcExchangeCode;

            public int tnEntireBookType;

            public string tcBookTypeCode;

            public int tnStartSettlement;

            public int tnEndSettlement;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public int tnIgnorefirmnumber;

            public string tcFirmFilter;

            public int tnEntireproduct;

            public string tcProductfilter;

            public int tnTurnonStrike;

            public string tcOptionType;

            public object userState;

            public FirmTurnplusbrokCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.FirmTurnplusbrokCall.FirmTurnplusbrokCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.FirmTurnplusbrokCall.FirmTurnplusbrokCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // tcXMLFileName begins empty, so a failed call reports an empty name instead of
                // null.
                completion.tcXMLFileName = string.Empty;
                try {
                    if (Client.TwoTier) {
                        // bllGraphicalRepresentation fills the file name through a trailing ref
                        // parameter on the completion's field.
                        completion.mResult = new BLL.bllGraphicalRepresentation(Client.CurrentUserObj).getFirmTurnplusbrok(tnAngleselection, tnEntireExchange, tcExchangeCode, tnEntireBookType, tcBookTypeCode, tnStartSettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmFilter, tnEntireproduct, tcProductfilter, tnTurnonStrike, tcOptionType, ref completion.tcXMLFileName);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The service method returns the file name through a leading out
                        // parameter. The two paths therefore order their arguments differently
                        // although they carry the same values.
                        completion.mResult = serviceClient.getFirmTurnplusbrok(out completion.tcXMLFileName, tnAngleselection, tnEntireExchange, tcExchangeCode, tnEntireBookType, tcBookTypeCode, tnStartSettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmFilter, tnEntireproduct, tcProductfilter, tnTurnonStrike, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class FirmTurnplusbrokCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.FirmTurnplusbrokCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                /// <summary>
                /// File name produced alongside the payload. It stays empty when the call threw
                /// before writing it.
                /// </summary>
                public string tcXMLFileName;

                public FirmTurnplusbrokCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getFirmTurnplusbrokCompleted != null)) {
                        // The payload goes first and the file name second in the positional
                        // results array.
                        Call.Client.getFirmTurnplusbrokCompleted(Call.Client, new getFirmTurnplusbrokCompletedEventArgs(new object[] {
                                        mResult,
                                        tcXMLFileName}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one chart data request identified only by a file name. Its result is a list of
        /// model rows, not a zip payload.
        /// </summary>
        private sealed class ChartDataCall {
            
            public MISReportsServiceClient Client;

            public string vFileName;

            public object userState;

            public ChartDataCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.ChartDataCall.ChartDataCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.ChartDataCall.ChartDataCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The in-process path calls bllLDClassLibrary.getChartData, while the
                        // remote operation is GetChartData; the two names differ in casing.
                        completion.mResult = new BLL.bllLDClassLibrary(Client.CurrentUserObj).getChartData(vFileName);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.GetChartData(vFileName);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class ChartDataCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.ChartDataCall Call;

                public System.Exception _Exception;

                /// <summary>
                /// List of rows typed as Model.getFirmTurnplusbrok. It is null if the call threw,
                /// and otherwise whatever list the chosen method returned.
                /// </summary>
                public System.Collections.Generic.List<Model.getFirmTurnplusbrok> mResult;

                public ChartDataCompletion() {
                }

                public void RaiseCompleted() {
                    // The event checked and raised here is GetChartDataCompleted, capitalised to
                    // match the remote operation name.
                    if ((Call.Client.GetChartDataCompleted != null)) {
                        Call.Client.GetChartDataCompleted(Call.Client, new GetChartDataCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds a getBrOprProfileBasicDtls request, which takes no arguments, so only Client and
        /// userState need setting before Run.
        /// </summary>
        private sealed class BrOprProfileBasicDtlsCall {
            
            public MISReportsServiceClient Client;

            public object userState;

            public BrOprProfileBasicDtlsCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.BrOprProfileBasicDtlsCall.BrOprProfileBasicDtlsCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.BrOprProfileBasicDtlsCall.BrOprProfileBasicDtlsCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In TwoTier mode, bllPrePrintedChqSetupWin serves this call and the two
                        // BranchOptProfile calls that follow.
                        completion.mResult = new BLL.bllPrePrintedChqSetupWin(Client.CurrentUserObj).getBrOprProfileBasicDtls();
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getBrOprProfileBasicDtls();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class BrOprProfileBasicDtlsCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.BrOprProfileBasicDtlsCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public BrOprProfileBasicDtlsCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getBrOprProfileBasicDtlsCompleted != null)) {
                        Call.Client.getBrOprProfileBasicDtlsCompleted(Call.Client, new getBrOprProfileBasicDtlsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one getBranchOptProfile request for an operator. Besides the payload, it fills a
        /// role button list that lives on the client, not on this call or its completion.
        /// </summary>
        private sealed class BranchOptProfileCall {
            
            public MISReportsServiceClient Client;

            public string tcOperator;

            public object userState;

            public BranchOptProfileCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.BranchOptProfileCall.BranchOptProfileCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.BranchOptProfileCall.BranchOptProfileCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The in-process method writes a string array into the client's
                        // RoleButtonArrey field by ref, and the next line copies it into a new
                        // List<string> in RoleButton, so both paths end with the list in
                        // RoleButton. If the array comes back null, the List constructor throws
                        // ArgumentNullException, which the catch below records.
                        completion.mResult = new BLL.bllPrePrintedChqSetupWin(Client.CurrentUserObj).getBranchOptProfile(tcOperator, ref Client.RoleButtonArrey);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The service method assigns Client.RoleButton directly through its out
                        // parameter. No array copy is made on this path, and RoleButtonArrey keeps
                        // its earlier value.
                        completion.mResult = serviceClient.getBranchOptProfile(out Client.RoleButton, tcOperator);
                    }
                }
                catch (System.Exception ex) {
                    // If a call throws before RoleButton is written, RoleButton keeps its earlier
                    // value, and the completion still passes that value on with the error.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class BranchOptProfileCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.BranchOptProfileCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public BranchOptProfileCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getBranchOptProfileCompleted != null)) {
                        // RoleButton is read from the client when the dispatcher runs this method,
                        // not captured by Run, so the event carries the client's value at dispatch
                        // time. Overlapping calls on one client share that field.
                        Call.Client.getBranchOptProfileCompleted(Call.Client, new getBranchOptProfileCompletedEventArgs(new object[] {
                                        mResult,
                                        Call.Client.RoleButton}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one BranchOptProfileUpdate request carrying a single
        /// Model.BranchOperatorProfileParam object, which both paths receive as-is.
        /// </summary>
        private sealed class BranchOptProfileUpdateCall {
            
            public MISReportsServiceClient Client;

            public Model.BranchOperatorProfileParam vBranchOperatorProfileParam;

            public object userState;

            public BranchOptProfileUpdateCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.BranchOptProfileUpdateCall.BranchOptProfileUpdateCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.BranchOptProfileUpdateCall.BranchOptProfileUpdateCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The parameter object is handed over by reference in process, so the
                        // business-logic class works on the caller's instance.
                        completion.mResult = new BLL.bllPrePrintedChqSetupWin(Client.CurrentUserObj).BranchOptProfileUpdate(vBranchOperatorProfileParam);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.BranchOptProfileUpdate(vBranchOperatorProfileParam);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class BranchOptProfileUpdateCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.BranchOptProfileUpdateCall Call;

                public System.Exception _Exception;

                /// <summary>
                /// The update returns a string rather than a zip payload, and the field is null
                /// when the call threw.
                /// </summary>
                public string mResult;

                public BranchOptProfileUpdateCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.BranchOptProfileUpdateCompleted != null)) {
                        Call.Client.BranchOptProfileUpdateCompleted(Call.Client, new BranchOptProfileUpdateCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one getITTurnoverReport request over a date range with an option type.
        /// </summary>
        private sealed class ITTurnoverReportCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public string tcOptionType;

            public object userState;

            public ITTurnoverReportCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.ITTurnoverReportCall.ITTurnoverReportCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.ITTurnoverReportCall.ITTurnoverReportCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In TwoTier mode, BLLCTCLTerminalBrok serves this call and the three
                        // calls that follow it.
                        completion.mResult = new BLL.BLLCTCLTerminalBrok(Client.CurrentUserObj).getITTurnoverReport(tdStartdate, tdEnddate, tcOptionType);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getITTurnoverReport(tdStartdate, tdEnddate, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class ITTurnoverReportCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.ITTurnoverReportCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public ITTurnoverReportCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getITTurnoverReportCompleted != null)) {
                        Call.Client.getITTurnoverReportCompleted(Call.Client, new getITTurnoverReportCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one DosITTurnover request. Like DosBusinessVolumeCall, it yields an output-type
        /// string alongside the payload.
        /// </summary>
        private sealed class DosITTurnoverCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public int tnFileType;

            public int tnCopies;

            public string tcFilename;

            public string tcOptionType;

            public string tcReportOutput;

            public object userState;

            public DosITTurnoverCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.DosITTurnoverCall.DosITTurnoverCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.DosITTurnoverCall.DosITTurnoverCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts empty, so a failure reports an empty output type instead of null.
                completion.p_OutputType = string.Empty;
                try {
                    if (Client.TwoTier) {
                        // The in-process method takes the output type as its last parameter, by
                        // ref.
                        completion.mResult = new BLL.BLLCTCLTerminalBrok(Client.CurrentUserObj).DosITTurnover(tdStartdate, tdEnddate, tnFileType, tnCopies, tcFilename, tcOptionType, tcReportOutput, ref completion.p_OutputType);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The remote method takes the output type as its first parameter, by out.
                        // Keep the remaining seven arguments in the same order on both lines.
                        completion.mResult = serviceClient.DosITTurnover(out completion.p_OutputType, tdStartdate, tdEnddate, tnFileType, tnCopies, tcFilename, tcOptionType, tcReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class DosITTurnoverCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.DosITTurnoverCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public string p_OutputType;

                public DosITTurnoverCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.DosITTurnoverCompleted != null)) {
                        // The payload goes first and the output type second in the results array.
                        Call.Client.DosITTurnoverCompleted(Call.Client, new DosITTurnoverCompletedEventArgs(new object[] {
                                        mResult,
                                        p_OutputType}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one getChangePymtReqStatus request bounded by a start and end date.
        /// </summary>
        private sealed class ChangePymtReqStatusCall {
            
            public MISReportsServiceClient Client;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public object userState;

            public ChangePymtReqStatusCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.ChangePymtReqStatusCall.ChangePymtReqStatusCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.ChangePymtReqStatusCall.ChangePymtReqStatusCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Only the two dates are passed, in the same order on both paths.
                        completion.mResult = new BLL.BLLCTCLTerminalBrok(Client.CurrentUserObj).getChangePymtReqStatus(tdStartdate, tdEnddate);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getChangePymtReqStatus(tdStartdate, tdEnddate);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class ChangePymtReqStatusCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.ChangePymtReqStatusCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public ChangePymtReqStatusCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getChangePymtReqStatusCompleted != null)) {
                        // Raises getChangePymtReqStatusCompleted with the payload, or a null
                        // payload plus the error.
                        Call.Client.getChangePymtReqStatusCompleted(Call.Client, new getChangePymtReqStatusCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one SaveChangePymtReqStatus request. p_Str is sent, and p_Error is both sent and
        /// written back by ref on this call object.
        /// </summary>
        private sealed class SaveChangePymtReqStatusCall {
            
            public MISReportsServiceClient Client;

            public string p_Str;

            /// <summary>
            /// Passed by ref to either method, so after Run it holds whatever the method wrote. The
            /// completed event carries only mResult, so handlers do not receive the updated value.
            /// </summary>
            public string p_Error;

            public object userState;

            public SaveChangePymtReqStatusCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.SaveChangePymtReqStatusCall.SaveChangePymtReqStatusCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.SaveChangePymtReqStatusCall.SaveChangePymtReqStatusCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.BLLCTCLTerminalBrok(Client.CurrentUserObj).SaveChangePymtReqStatus(p_Str, ref p_Error);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        // The remote path also takes p_Error by ref, so both paths write the error
                        // text back into this call object.
                        completion.mResult = serviceClient.SaveChangePymtReqStatus(p_Str, ref p_Error);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class SaveChangePymtReqStatusCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.SaveChangePymtReqStatusCall Call;

                public System.Exception _Exception;

                /// <summary>
                /// String result of the save, or null if the call threw.
                /// </summary>
                public string mResult;

                public SaveChangePymtReqStatusCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.SaveChangePymtReqStatusCompleted != null)) {
                        Call.Client.SaveChangePymtReqStatusCompleted(Call.Client, new SaveChangePymtReqStatusCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one getClientriskData request with the boolean RecAddClient flag and the integer
        /// tnIgnoreswprovider.
        /// </summary>
        private sealed class ClientriskDataCall {
            
            public MISReportsServiceClient Client;

            public bool RecAddClient;

            public int tnIgnoreswprovider;

            public object userState;

            public ClientriskDataCall() {
            }

            public void Run() {
                MISReportsServiceClient serviceClient;
                FenraTo.MISReportProxy.MISReportsServiceClient.ClientriskDataCall.ClientriskDataCompletion completion = new FenraTo.MISReportProxy.MISReportsServiceClient.ClientriskDataCall.ClientriskDataCompletion();
                completion.Call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // bllClientRiskTemplate handles this call in TwoTier mode. Both paths take
                        // the flag first and the integer second.
                        completion.mResult = new BLL.bllClientRiskTemplate(Client.CurrentUserObj).getClientriskData(RecAddClient, tnIgnoreswprovider);
                    }
                    else {
                        serviceClient = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = serviceClient.getClientriskData(RecAddClient, tnIgnoreswprovider);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            internal sealed class ClientriskDataCompletion {
                
                public FenraTo.MISReportProxy.MISReportsServiceClient.ClientriskDataCall Call;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public ClientriskDataCompletion() {
                }

                public void RaiseCompleted() {
                    if ((Call.Client.getClientriskDataCompleted != null)) {
                        // Raises getClientriskDataCompleted with a single-entry results array.
                        Call.Client.getClientriskDataCompleted(Call.Client, new getClientriskDataCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, Call.userState));
                    }
                }
            }
        }
        
        private sealed partial class IgnoreSwProviderCall {
            
            /// <summary>
            /// The fields mirror the other call classes: the owning client, a single integer
            /// argument and the caller's userState token to send back.
            /// </summary>
            public MISReportsServiceClient Client;

            public int tnignoreswprov;

            public object userState;

            public IgnoreSwProviderCall() {
            }
        }
    }
}
