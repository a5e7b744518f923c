namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        private sealed partial class gjg {
            
            /// <summary>
            /// Runs one report request synchronously on the calling thread, then posts the outcome
            /// to the UI dispatcher. It never throws: any failure from either path is captured and
            /// delivered through the completion event instead.
            /// </summary>
            public void awbh() {
                MyServiceClient client;
                MyServiceClient.gjg.Completion completion = new MyServiceClient.gjg.Completion();
                completion.Owner = this;
                // Result and exception start as null. On failure the handler sees a null result
                // with a non-null exception, and on success it sees the reverse.
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // When TwoTier is set, the report service class is constructed in-process with
                    // the current user object. Otherwise the call goes through a WCF client built
                    // by the factory. Both paths must get the same arguments in the same order so
                    // that results match.
                    if (awbg.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // A new client is created for every request and is never closed or reused
                        // here, so each call stands alone and no channel state is shared between
                        // requests.
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.UnPledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate);
                    }
                }
                catch (System.Exception ex) {
                    // Any exception, including a faulted channel or timeout on the remote path, is
                    // kept and passed to the event args as the error rather than rethrown.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the UI thread, so handlers can touch WPF controls.
                // If Application.Current is null, for example during shutdown or in a host without
                // a WPF application, this line throws outside the try block, and the event is
                // never raised.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Carries one request's outcome from the worker thread to the UI thread. A fresh
            /// instance is made per call, so concurrent requests never share result fields.
            /// </summary>
            internal sealed class Completion {
                
                public MyServiceClient.gjg Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Does nothing when no handler is subscribed, so the result is dropped silently.
                /// The cancelled flag is always false because these wrappers have no cancellation
                /// path.
                /// </summary>
                public void Raise() {
                    // The handler field is read twice, once in the test and once in the call. This
                    // is sound only because Raise runs on the UI thread and subscriptions are
                    // expected to change only there.
                    if ((this.Owner.awbg.aduc != null)) {
                        // The object array order must match what the event args class reads back,
                        // with the result at index 0.
                        this.Owner.awbg.aduc(this.Owner.awbg, new UnPledgeInstructionCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Holds one request's arguments plus the owning client, so the worker method can run
        /// without capturing locals.
        /// </summary>
        private sealed class gji {
            
            public MyServiceClient awbk;
            
            public string Depositor;
            
            public string DPID;
            
            public string FileName;
            
            public System.DateTime ExecutionDate;
            
            public string cOutputFileName;
            
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;
            
            public object userState;
            
            public void awbl() {
                MyServiceClient client;
                MyServiceClient.gji.Completion completion = new MyServiceClient.gji.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awbk.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getUnPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gji Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Owner.awbk.adud != null)) {
                        this.Owner.awbk.adud(this.Owner.awbk, new getUnPledgeeInstructionDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the pool details report request. It takes a single parameter object and returns a
        /// zip file.
        /// </summary>
        private sealed class gjk {
            
            public MyServiceClient awbo;
            
            public Model.PoolDetailsparam param;
            
            public object userState;
            
            public void awbp() {
                MyServiceClient client;
                MyServiceClient.gjk.Completion completion = new MyServiceClient.gjk.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awbo.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getPoolDetailsRpt(param);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjk Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Owner.awbo.adue != null)) {
                        this.Owner.awbo.adue(this.Owner.awbo, new getPoolDetailsRptCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the dormant DOS file request. The result is a zip file.
        /// </summary>
        private sealed class gjm {
            
            public MyServiceClient awbs;
            
            public string TransactionDate;
            
            public string NoOfDays;
            
            public string FileName;
            
            public string cOutputFileName;
            
            public bool RunDate;
            
            public bool RunTime;
            
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;
            
            public object userState;
            
            public void awbt() {
                MyServiceClient client;
                MyServiceClient.gjm.Completion completion = new MyServiceClient.gjm.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awbs.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getDormantDosFile(TransactionDate, NoOfDays, FileName, cOutputFileName, RunDate, RunTime, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjm Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Owner.awbs.aduf != null)) {
                        this.Owner.awbs.aduf(this.Owner.awbs, new getDormantDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the dormant account details request. Besides the zip result, it also returns a
        /// file name.
        /// </summary>
        private sealed class gjo {
            
            public MyServiceClient awbw;
            
            public System.DateTime ldTranDate;
            
            public int tnTotaldays;
            
            public int tnIncludepreviousyear;
            
            public string OptionType;
            
            public object userState;
            
            public void awbx() {
                MyServiceClient client;
                MyServiceClient.gjo.Completion completion = new MyServiceClient.gjo.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string so the event args hold a defined value even when the
                // call throws before the out or ref argument is assigned.
                completion.tcDormantAccfile = string.Empty;
                try {
                    if (awbw.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, out completion.tcDormantAccfile);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjo Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string tcDormantAccfile;
                
                public void Raise() {
                    if ((this.Owner.awbw.adug != null)) {
                        // The result goes at index 0 and the dormant account file name at index 1.
                        // This order has to match how the event args expose them.
                        this.Owner.awbw.adug(this.Owner.awbw, new getDormantaccountdetailsCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.tcDormantAccfile}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the bill summary request. The result is a zip file.
        /// </summary>
        private sealed class gjq {
            
            public MyServiceClient awca;
            
            public int tnEntireexchange;
            
            public string tcExchangecode;
            
            public int tnEntirebooktype;
            
            public string tcBooktypecode;
            
            public int tnStartvallan;
            
            public int tnEndvallan;
            
            public string MainString;
            
            public System.DateTime tdStartDate;
            
            public System.DateTime tdEndDate;
            
            public string OptionType;
            
            public object userState;
            
            public void awcb() {
                MyServiceClient client;
                MyServiceClient.gjq.Completion completion = new MyServiceClient.gjq.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awca.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjq Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Owner.awca.aduh != null)) {
                        this.Owner.awca.aduh(this.Owner.awca, new getBillsummaryInformationCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the mail variant of the bill summary. The in-process and remote paths differ in
        /// argument count.
        /// </summary>
        private sealed class gjs {
            
            public MyServiceClient awce;
            
            public int tnEntireexchange;
            
            public string tcExchangecode;
            
            public int tnEntirebooktype;
            
            public string tcBooktypecode;
            
            public int tnStartvallan;
            
            public int tnEndvallan;
            
            public string MainString;
            
            public System.DateTime tdStartDate;
            
            public System.DateTime tdEndDate;
            
            public string OptionType;
            
            public object userState;
            
            public void awcf() {
                MyServiceClient client;
                MyServiceClient.gjs.Completion completion = new MyServiceClient.gjs.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awce.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getBillsummaryInformationMail(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjs Owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// This report returns a string, not a zip file, so the event args carry a string
                /// at index 0.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if ((this.Owner.awce.adui != null)) {
                        this.Owner.awce.adui(this.Owner.awce, new getBillsummaryInformationMailCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class gju {
            
            public MyServiceClient awci;
            
            public Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss;
            
            public object userState;
            
            public void awcj() {
                MyServiceClient client;
                MyServiceClient.gju.Completion completion = new MyServiceClient.gju.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awci.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetShareIOReportName(objNotionalProfitLoss);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gju Owner;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// The result here is a string name, not a zip payload.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if ((this.Owner.awci.aduj != null)) {
                        this.Owner.awci.aduj(this.Owner.awci, new GetShareIOReportNameCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class gjw {
            
            public MyServiceClient awcm;
            
            public Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss;
            
            public object userState;
            
            public void awcn() {
                MyServiceClient client;
                MyServiceClient.gjw.Completion completion = new MyServiceClient.gjw.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awcm.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.ExportShareIOReportName(objNotionalProfitLoss);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjw Owner;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((this.Owner.awcm.aduk != null)) {
                        this.Owner.awcm.aduk(this.Owner.awcm, new ExportShareIOReportNameCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the stock valuation request, which also returns an output type string.
        /// </summary>
        private sealed class gjy {
            
            public MyServiceClient awcq;
            
            public int tnAngleselection;
            
            public System.DateTime tdHoldingupto;
            
            public int tnFileType;
            
            public int tncopies;
            
            public string tcfilename;
            
            public string OptionType;
            
            public string tcReportOutput;
            
            public object userState;
            
            public void awcr() {
                MyServiceClient client;
                MyServiceClient.gjy.Completion completion = new MyServiceClient.gjy.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string so the output type is defined when the call fails.
                completion.p_OutputType = string.Empty;
                try {
                    if (awcq.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // In the WCF proxy signature the out parameter comes first, while the
                        // in-process method takes it as the last ref parameter. Keep this in mind
                        // when adding or reordering arguments.
                        completion.mResult = client.getRptStockValuation(out completion.p_OutputType, tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gjy Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string p_OutputType;
                
                public void Raise() {
                    if ((this.Owner.awcq.adul != null)) {
                        // The zip result goes at index 0 and the output type at index 1.
                        this.Owner.awcq.adul(this.Owner.awcq, new getRptStockValuationCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class gka {
            
            public MyServiceClient awcu;
            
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
            
            public void awcv() {
                MyServiceClient client;
                MyServiceClient.gka.Completion completion = new MyServiceClient.gka.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string so the output type is defined when the call fails.
                completion.p_OutputType = string.Empty;
                try {
                    if (awcu.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // The out parameter is the first argument on the proxy but the last ref
                        // argument in-process. The remaining arguments must stay in the same order
                        // on both paths.
                        completion.mResult = client.DosBusinessVolume(out completion.p_OutputType, tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gka Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string p_OutputType;
                
                public void Raise() {
                    if ((this.Owner.awcu.adum != null)) {
                        this.Owner.awcu.adum(this.Owner.awcu, new DosBusinessVolumeCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the initial margin request, which also returns an output type string.
        /// </summary>
        private sealed class gkc {
            
            public MyServiceClient awcy;
            
            public Model.InitialMarginParam tcInitialMarginParam;
            
            public string tcfilename;
            
            public int tncopies;
            
            public int tnFileType;
            
            public string OptionTyp;
            
            public object userState;
            
            public void awcz() {
                MyServiceClient client;
                MyServiceClient.gkc.Completion completion = new MyServiceClient.gkc.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string so the output type is defined when the call fails.
                completion.p_OutputType = string.Empty;
                try {
                    if (awcy.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // The proxy takes the output type first as an out argument, and the
                        // in-process method takes it last by ref.
                        completion.mResult = client.getDosInitialmargin(out completion.p_OutputType, tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gkc Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string p_OutputType;
                
                public void Raise() {
                    if ((this.Owner.awcy.adun != null)) {
                        this.Owner.awcy.adun(this.Owner.awcy, new getDosInitialmarginCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class gke {
            
            public MyServiceClient awdc;
            
            public Model.InitialMarginParam tcInitialMarginParam;
            
            public string tcFileLocation;
            
            public System.DateTime trasdt;
            
            public object userState;
            
            public void awdd() {
                MyServiceClient client;
                MyServiceClient.gke.Completion completion = new MyServiceClient.gke.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awdc.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetMarginStatDatFiles(tcInitialMarginParam, tcFileLocation, trasdt);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gke Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Owner.awdc.aduo != null)) {
                        this.Owner.awdc.aduo(this.Owner.awdc, new GetMarginStatDatFilesCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class gkg {
            
            public MyServiceClient awdg;
            
            public int tnEntiredates;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public string tcExchangefilter;
            
            public int tnFileType;
            
            public int tncopies;
            
            public string tcfilename;
            
            public int tnStrikepriceplusprem;
            
            public object userState;
            
            public void awdh() {
                MyServiceClient client;
                MyServiceClient.gkg.Completion completion = new MyServiceClient.gkg.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string so the output type is defined when the call fails.
                completion.p_OutputType = string.Empty;
                try {
                    if (awdg.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // The proxy takes the output type first as an out argument, and the
                        // in-process method takes it last by ref.
                        completion.mResult = client.getDosInternetTradingvolume(out completion.p_OutputType, tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gkg Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string p_OutputType;
                
                public void Raise() {
                    if ((this.Owner.awdg.adup != null)) {
                        this.Owner.awdg.adup(this.Owner.awdg, new getDosInternetTradingvolumeCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the cash and bank summary request, which has the widest argument list in this
        /// file.
        /// </summary>
        private sealed class gki {
            
            public MyServiceClient awdk;
            
            public string tcCashbankcode;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnParticularexchange;
            
            public string tcOption;
            
            public string tcExchangecode;
            
            public int tnEntirebranch;
            
            public string tcBranchcode;
            
            public int tnProductcode;
            
            public int tnEntireZone;
            
            public string tcZonefilter;
            
            public int tnEntireregion;
            
            public string tcRegionfilter;
            
            public int tnEntireexchange;
            
            public string TelnoFen;
            
            public string tcCashbankName;
            
            public int tnEntFirm;
            
            public string Firmname;
            
            public string p_XmlFileName;
            
            public int tnCopies;
            
            public string tcproductDisp;
            
            public int tncopgReportoutpu;
            
            public string PreFinancialYear;
            
            public object userState;
            
            public void awdl() {
                MyServiceClient client;
                MyServiceClient.gki.Completion completion = new MyServiceClient.gki.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as an empty string so the output type is defined when the call fails.
                completion.p_OutputType = string.Empty;
                try {
                    if (awdk.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // The 23 request arguments follow the out parameter and must keep the same
                        // order as the in-process call above.
                        completion.mResult = client.getCashBankSummarySC(out completion.p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutpu, PreFinancialYear);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gki Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string p_OutputType;
                
                public void Raise() {
                    if ((this.Owner.awdk.aduq != null)) {
                        // The zip result goes at index 0 and the output type at index 1.
                        this.Owner.awdk.aduq(this.Owner.awdk, new getCashBankSummarySCCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class gkk {
            
            public MyServiceClient awdo;
            
            public int lnEntiredate;
            
            public System.DateTime ldStartdate;
            
            public System.DateTime ldEnddate;
            
            public string tcExchangefilter;
            
            public object userState;
            
            public void awdp() {
                MyServiceClient client;
                MyServiceClient.gkk.Completion completion = new MyServiceClient.gkk.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (awdo.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetMonthlyTradingVolume(lnEntiredate, ldStartdate, ldEnddate, tcExchangefilter);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gkk Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((this.Owner.awdo.adur != null)) {
                        this.Owner.awdo.adur(this.Owner.awdo, new GetMonthlyTradingVolumeCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the monthly volume DOS file request, which has a remote path only.
        /// </summary>
        private sealed class gkm {
            
            public MyServiceClient awds;
            
            public int lnEntiredate;
            
            public System.DateTime ldStartdate;
            
            public System.DateTime ldEnddate;
            
            public string tcExchangeFilter;
            
            public string RunDateTime;
            
            public int tnNoofCopies;
            
            public string Telnofen;
            
            public string FileName;
            
            /// <summary>
            /// Passed to the service call and kept apart from userState below.
            /// </summary>
            public string paramuserState;
            
            public object userState;
            
            public void awdt() {
                MyServiceClient client;
                MyServiceClient.gkm.Completion completion = new MyServiceClient.gkm.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // In TwoTier mode nothing is called, so the event is raised with a null result
                    // and a null exception.
                    if (awds.TwoTier) {
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // paramuserState is sent to the service as a request argument. It is
                        // separate from userState, which is returned only in the event args.
                        completion.mResult = client.GetMonthVolDosFile(lnEntiredate, ldStartdate, ldEnddate, tcExchangeFilter, RunDateTime, tnNoofCopies, Telnofen, FileName, paramuserState);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public MyServiceClient.gkm Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // When TwoTier is set, handlers receive a null result with no error and must
                    // handle that case.
                    if ((this.Owner.awds.adus != null)) {
                        this.Owner.awds.adus(this.Owner.awds, new GetMonthVolDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed partial class gko {
            
            public MyServiceClient awdw;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnIgnorefirmnumber;
            
            public int tnAngleselection;
            
            public string tcBackend;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public string tcClientfilter;
            
            public int tnMarkethistory;
            
            public System.DateTime tdMarketdate;
            
            public string tcFirmfilter;
            
            public int tnFileType;
            
            public int tncopies;
            
            public string tcfilename;
            
            public string tcOptionType;
            
            public string tcCriteria;
            
            public bool Pdf;
            
            public object userState;
        }
    }
}
