namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        
        private sealed partial class cft {
            /// <summary>
            /// Runs on a worker thread. The anup.TwoTier flag picks between calling the business
            /// layer in-process and calling the remote report service. Both paths pass the same
            /// arguments in the same order.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                // Any exception from either path is caught and stored rather than thrown. The
                // subscriber then sees it as the Error of the completion event instead of it being
                // lost on the worker thread.
                try {
                    if (anup.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        // A new service client is created for every job, so concurrent jobs never
                        // share one channel.
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = client.getMultiTrialDosFile(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the WPF dispatcher and returns at once, so the
                // worker never waits for the handlers. Subscribers therefore run on the interface
                // thread and may touch controls. This line sits outside the try, so it needs a
                // running WPF Application.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Holds one job's outcome so that it can cross from the worker thread to the interface
            /// thread as a single object. Exactly one of mResult and _Exception is meant to be set,
            /// but both stay null if the call returned null without failing.
            /// </summary>
            internal sealed class Completion {
                public cft request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // The event field is read here, on the interface thread, when the queued
                    // callback runs. If nobody is subscribed at that moment, the result and any
                    // error are dropped without notice.
                    if ((request.anup.getMultiTrialDosFileCompleted != null)) {
                        // The cancelled flag is always false because these jobs have no cancel
                        // path. The object array is unpacked by the event-args class, so its order
                        // must match that class's accessors.
                        request.anup.getMultiTrialDosFileCompleted(request.anup, new getMultiTrialDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Captures every argument as a field before the job starts, so the worker thread reads
        /// only this object and not the caller's controls. List and filter-object fields still
        /// refer to the caller's instances.
        /// </summary>
        private sealed class CurForthDosFileRequest {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnIgnorefirmnumber;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcBackend;
            public string tcDbfalias;
            public string tcMainstring;
            public string tcSubstring;
            public System.DateTime tdLastdate;
            public int tnIgnoreExchange;
            public string tcSegmentselection;
            public string tcFirmFilter;
            public string tcProductfilter;
            public int tnEntireZone;
            public string tcZoneFilter;
            public int tnEntireRegion;
            public string tcRegionFilter;
            public int tnEntirebranch;
            public string tcBranchfilter;
            public int tnEntireexchange;
            public string tcExchangecode;
            public string ctxtFilename;
            public int tnCopies;
            public string gcTelnoFen;
            public string lcReportSelect;
            public string BalanceCheck;
            public bool gcSetupDate;
            public bool gcSetupTime;
            public string lcReportNo;
            public string lcReportType;
            public string StatusOrder;
            public int tnIncludeholidays;
            public string PreFinancialYear;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The service proxy takes tcBackend at the same position where the
                        // business-layer call above takes the literal.
                        completion.mResult = serviceClient.getCurForthDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, StatusOrder, tnIncludeholidays, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public CurForthDosFileRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Raised on the interface thread. Subscribers receive the client instance as
                    // sender and the caller's userState unchanged, so they can match a reply to
                    // the request that started it.
                    if ((request.client.getCurForthDosFileCompleted != null)) {
                        request.client.getCurForthDosFileCompleted(request.client, new getCurForthDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class ClientBillListRequest {
            public MainReportsServiceClient client;
            public int _Angleselection;
            public string _Ordercriteria;
            public string tcBillFilter;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcClientfilter;
            public object userState;
            public bool tlPrintatho;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getClientBillList(_Angleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tlPrintatho);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // When the call fails, mResult stays null. Subscribers should check Error before
                // reading the result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ClientBillListRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((request.client.getClientBillListCompleted != null)) {
                        request.client.getClientBillListCompleted(request.client, new getClientBillListCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class ClientBillRequest {
            public MainReportsServiceClient client;
            public int tnEntireexchange;
            public string tcExchangecode;
            public int tnEntirebooktype;
            public string tcBooktypecode;
            public int tnStartsettlement;
            public int tnEndSettlement;
            public int tnIgnorefirmnumber;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcClientcode;
            public string tcClientFilter;
            public string tcStartclientname;
            public string tcEndclientname;
            public bool tlStockexchange;
            public string tcDbillCashsettlementfilter;
            public string tcDbillFosettlementfilter;
            public string tcCbillCashsettlementfilter;
            public string tcCbillFosettlementfilter;
            public int tnEntireDates;
            public System.DateTime tdStartDate;
            public System.DateTime tdEndDate;
            public int tnIgnoreConfirm;
            public int tnProductcode;
            public bool CclpostingCheck;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                // These results are pre-set because both calls write them through ref or out. If
                // the call throws first, the event still carries null and an empty file name
                // rather than stale values.
                completion.listSebiRegno = null;
                completion.XmlFilename = string.Empty;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The out parameters come first here, followed by the inputs in the same
                        // order as the in-process call.
                        completion.mResult = serviceClient.GetClientBill(out completion.listSebiRegno, out completion.XmlFilename, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, tnProductcode, CclpostingCheck);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ClientBillRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno;
                public string XmlFilename;
                
                public void Raise() {
                    if ((request.client.GetClientBillCompleted != null)) {
                        // The array order mResult, listSebiRegno, XmlFilename must match the index
                        // each property of GetClientBillCompletedEventArgs reads. Reordering it
                        // would hand values to the wrong properties.
                        request.client.GetClientBillCompleted(request.client, new GetClientBillCompletedEventArgs(new object[] { mResult, listSebiRegno, XmlFilename }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class ClientBillDosPrintRequest {
            public MainReportsServiceClient client;
            public int tnEntireexchange;
            public string tcExchangecode;
            public int tnEntirebooktype;
            public string tcBooktypecode;
            public int tnStartsettlement;
            public int tnEndSettlement;
            public int tnIgnorefirmnumber;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcClientcode;
            public string tcClientFilter;
            public string tcStartclientname;
            public string tcEndclientname;
            public bool tlStockexchange;
            public string tcBillFilter;
            public string tcDbillCashsettlementfilter;
            public string tcDbillFosettlementfilter;
            public string tcCbillCashsettlementfilter;
            public string tcCbillFosettlementfilter;
            public string ctxtFilename;
            public int tnCopies;
            public string gcTelnoFen;
            public string lcReportSelect;
            public bool gcSetupDate;
            public bool gcSetupTime;
            public string lcReportNo;
            public string lcReportType;
            /// <summary>
            /// These lists and the filter object are passed by reference to both paths. Changes the
            /// caller makes after starting the job can reach the running call.
            /// </summary>
            public System.Collections.Generic.List<Model.NotionalProfitLossDerEntity> _listGetClientBillDerEntity;
            public Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria;
            public System.Collections.Generic.List<Model.GetClientBill> _listGetClientBill;
            public int tnEntireDates;
            public System.DateTime tdStartDate;
            public System.DateTime tdEndDate;
            public int tnEntireAccounts;
            public int tnIgnoreConfirm;
            public string OptionType;
            public int tnProductcode;
            public object userState;
            public bool tlPrintatho;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The service signature has no counterpart for the literal 0 passed above.
                        // tnProductcode follows OptionType directly.
                        completion.mResult = serviceClient.getClientBillDosPrint(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcBillFilter, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, _listGetClientBillDerEntity, objClientBillFilterCriteria, _listGetClientBill, tnEntireDates, tdStartDate, tdEndDate, tnEntireAccounts, tnIgnoreConfirm, OptionType, tnProductcode, tlPrintatho);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ClientBillDosPrintRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((request.client.getClientBillDosPrintCompleted != null)) {
                        request.client.getClientBillDosPrintCompleted(request.client, new getClientBillDosPrintCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class FinanceBillDosFileRequest {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnIgnorefirmnumber;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcBackend;
            public string tcDbfalias;
            public string tcMainstring;
            public string tcSubstring;
            public int tnEntireexchange;
            public string tcExchangecode;
            public int tnEntirebranch;
            public string tcBranchcode;
            public string tcFirmFilter;
            public int tnEntireZone;
            public string tcZoneFilter;
            public int tnEntireRegion;
            public string tcRegionFilter;
            public System.DateTime tdCashBillDate;
            public System.DateTime tdFoBillDate;
            public string gcTelnoFen;
            public string lcReportSelect;
            public string lcBalCheck;
            public string lcReportNo;
            public string lcReportType;
            public string ctxtFilename;
            public int tnCopies;
            public bool gcSetupDate;
            public bool gcSetupTime;
            public string OptType;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getFinanceBillDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, lcReportNo, lcReportType, ctxtFilename, tnCopies, gcSetupDate, gcSetupTime, OptType);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public FinanceBillDosFileRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((request.client.getFinanceBillDosFileCompleted != null)) {
                        request.client.getFinanceBillDosFileCompleted(request.client, new getFinanceBillDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class MarginexcircallPdfRequest {
            public MainReportsServiceClient client;
            public int tnLatestcircular;
            public System.DateTime tdEnddate;
            public string tcMainstring;
            public string tcSubstring;
            public string tcClispecfilter;
            public System.DateTime tdTodaydate;
            public System.DateTime tdBentopooldate;
            public int tnAngleselection;
            public string tcClientfilter;
            public int tnIncludePoastocks;
            public int tnScripvarmargin;
            public int tnPersonalstocks;
            public System.DateTime tdT1receiptsdate;
            public int tnClearbalance;
            public int tnEntireexchange;
            public string tcExchangetype;
            public System.DateTime tdMarketdate;
            public System.DateTime tdVardate;
            public int tnMasterstock;
            public string tcClientNameFilter;
            public int tnExcludeeconfirm;
            public string FileMiddleName;
            public int tnCustomreport;
            /// <summary>
            /// reportTypeName exists only on the PDF request. The non-PDF Marginexcircall signature
            /// has no such argument.
            /// </summary>
            public string reportTypeName;
            public int tnPrintonlybounced;
            public int tnPrintonlyFailures;
            public int tnIgnoreinstitution;
            public int tnMasterAsAddition;
            public int tnBenToPoolActual;
            public int tnIgnorecusaaccount;
            public System.DateTime tdBentopoolenddate;
            public int tnIncludelasclientstock;
            public int tnSegment;
            public int tnPersonalvalfactor;
            public int tnUseAgreementNumber;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The remote proxy already returns List<string>, so no copy is made on
                        // this path.
                        completion.mResult = serviceClient.GetDataMarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public MarginexcircallPdfRequest request;
                public System.Exception _Exception;
                /// <summary>
                /// Unlike the other jobs, this completion carries a list of strings, not a
                /// clsZipFile.
                /// </summary>
                public System.Collections.Generic.List<string> mResult;
                
                public void Raise() {
                    if ((request.client.GetDataMarginexcircallPDFCompleted != null)) {
                        request.client.GetDataMarginexcircallPDFCompleted(request.client, new GetDataMarginexcircallPDFCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class MarginexcircallRequest {
            public MainReportsServiceClient client;
            public int tnLatestcircular;
            public System.DateTime tdEnddate;
            public string tcMainstring;
            public string tcSubstring;
            public string tcClispecfilter;
            public System.DateTime tdTodaydate;
            public System.DateTime tdBentopooldate;
            public int tnAngleselection;
            public string tcClientfilter;
            public int tnIncludePoastocks;
            public int tnScripvarmargin;
            public int tnPersonalstocks;
            public System.DateTime tdT1receiptsdate;
            public int tnClearbalance;
            public int tnEntireexchange;
            public string tcExchangetype;
            public System.DateTime tdMarketdate;
            public System.DateTime tdVardate;
            public int tnMasterstock;
            public string tcClientNameFilter;
            public int tnExcludeeconfirm;
            public string FileMiddleName;
            public int tnCustomreport;
            public int tnPrintonlybounced;
            public int tnPrintonlyFailures;
            public int tnIgnoreinstitution;
            public int tnMasterAsAddition;
            public int tnBenToPoolActual;
            public int tnIgnorecusaaccount;
            public System.DateTime tdBentopoolenddate;
            public int tnIncludelasclientstock;
            public int tnSegment;
            public int tnPersonalvalfactor;
            public int tnUseAgreementNumber;
            public object userState;
            
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                // vXmlFileName and ClientDet start as null and loCompanyDetails as an empty
                // string. The ref-based business call therefore receives defined values, and a
                // failure leaves known values in the event.
                completion.vXmlFileName = null;
                completion.ClientDet = null;
                completion.loCompanyDetails = "";
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.Marginexcircall(out completion.vXmlFileName, out completion.ClientDet, out completion.loCompanyDetails, tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public MarginexcircallRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public System.Collections.Generic.List<string> vXmlFileName;
                public Model.clsZipFile ClientDet;
                public string loCompanyDetails;
                
                public void Raise() {
                    if ((request.client.MarginexcircallCompleted != null)) {
                        // The order mResult, vXmlFileName, ClientDet, loCompanyDetails is the
                        // index contract with MarginexcircallCompletedEventArgs.
                        request.client.MarginexcircallCompleted(request.client, new MarginexcircallCompletedEventArgs(new object[] { mResult, vXmlFileName, ClientDet, loCompanyDetails }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed class MarginEmailDetailsRequest {
            public MainReportsServiceClient client;
            public System.DateTime tdTransDate;
            public object userState;
            
            /// <summary>
            /// Same pattern as the other requests: run on a worker, capture the result or
            /// exception, and then report on the interface thread.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.GetMarginEmailDetails(tdTransDate);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public MarginEmailDetailsRequest request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((request.client.GetMarginEmailDetailsCompleted != null)) {
                        request.client.GetMarginEmailDetailsCompleted(request.client, new GetMarginEmailDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, request.userState));
                    }
                }
            }
        }
        
        private sealed partial class cgl {
            public MainReportsServiceClient anvz;
            public int tnDatasessionid;
            public string tcBackend;
            public System.DateTime tdEnddate;
            public System.DateTime tdTodaydate;
            public System.DateTime tdBentopooldate;
            public System.DateTime tdMarketdate;
            public System.DateTime tdVardate;
            public string tcFilepath;
            public int tnScripvarmargin;
            public object userState;
            
            public void Run() {
                cgm completion = new cgm();
                completion.anwb = this;
                completion._Exception = null;
                completion.mResult = null;
                // tcCsvfile is pre-set to an empty string because the business layer takes it by
                // ref. The remote call overwrites it through out.
                completion.tcCsvfile = string.Empty;
                try {
                    if (anvz.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The out argument leads here. The remaining inputs follow in the same
                        // order as the in-process call.
                        completion.mResult = serviceClient.Margincsvexport(out completion.tcCsvfile, tnDatasessionid, tcBackend, tdEnddate, tdTodaydate, tdBentopooldate, tdMarketdate, tdVardate, tcFilepath, tnScripvarmargin);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The completion object is queued to the dispatcher in the same way as the other
                // jobs. Its callback therefore runs on the interface thread after Run has already
                // returned.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.anwc));
            }
            
            internal sealed partial class cgm {
                public cgl anwb;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcCsvfile;
            }
        }
    }
}
