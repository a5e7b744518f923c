namespace FenraTo.QueryDataProxy {
    using System.Xml.Serialization;

    /// <remarks/>

    public partial interface QuanevoDataService {
        
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getSettlementDetailsCompletedEventHandler(object sender, getSettlementDetailsCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getSettlementDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getSettlementDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getProbableShortageCompletedEventHandler(object sender, getProbableShortageCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getProbableShortageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getProbableShortageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getShortageDeliveryCompletedEventHandler(object sender, getShortageDeliveryCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getShortageDeliveryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getShortageDeliveryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getShortDeliveryDosFileCompletedEventHandler(object sender, getShortDeliveryDosFileCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getShortDeliveryDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getShortDeliveryDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getProbableShortDosFileCompletedEventHandler(object sender, getProbableShortDosFileCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getProbableShortDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getProbableShortDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void GetShortageReportNameCompletedEventHandler(object sender, GetShortageReportNameCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class GetShortageReportNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetShortageReportNameCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public string Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getAllCompaniesCompletedEventHandler(object sender, getAllCompaniesCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getAllCompaniesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getAllCompaniesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getBenMasterCompletedEventHandler(object sender, getBenMasterCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getBenMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getBenMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getStockAcrossBeneficiaryCompletedEventHandler(object sender, getStockAcrossBeneficiaryCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getStockAcrossBeneficiaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getStockAcrossBeneficiaryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getBeneficiaryPOADosFileCompletedEventHandler(object sender, getBeneficiaryPOADosFileCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getBeneficiaryPOADosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getBeneficiaryPOADosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void getClientAccFilterCompletedEventHandler(object sender, getClientAccFilterCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class getClientAccFilterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getClientAccFilterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void ClientControlDetailsCompletedEventHandler(object sender, ClientControlDetailsCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class ClientControlDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ClientControlDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void ClientControlExchPrefCompletedEventHandler(object sender, ClientControlExchPrefCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class ClientControlExchPrefCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ClientControlExchPrefCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void ClientControlCompletedEventHandler(object sender, ClientControlCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class ClientControlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ClientControlCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <remarks/>
        public string p_OutputType {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[1]));
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public delegate void ClientcontrolbreakupCompletedEventHandler(object sender, ClientcontrolbreakupCompletedEventArgs e);

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class ClientcontrolbreakupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ClientcontrolbreakupCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public Model.clsZipFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <remarks/>
        public string p_OutputType {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[1]));
            }
        }
    }

    /// <remarks/>
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {

        private sealed class GetSettlementDetailsCall {
            public QuanevoDataServiceClient client;
            public int tnDatasessionid;
            public int tnAngleselection;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdTransactiondate;
            public string OptionName;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getSettlementDetails(this.tnDatasessionid, this.tnAngleselection, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdTransactiondate, this.OptionName);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetSettlementDetailsCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getSettlementDetailsCompleted != null)
                        this.call.client.getSettlementDetailsCompleted(this.call.client, new getSettlementDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetProbableShortageCall {
            public QuanevoDataServiceClient client;
            public Model.ShortageDeliveryEntity param;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getProbableShortage(this.param);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetProbableShortageCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getProbableShortageCompleted != null)
                        this.call.client.getProbableShortageCompleted(this.call.client, new getProbableShortageCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetShortageDeliveryCall {
            public QuanevoDataServiceClient client;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcBackEnd;
            public string tcMainstring;
            public string tcSubstring;
            public int tnOnlymismatch;
            public string tcShortagecriteria;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnStartsettlement;
            public string tcNodelfilter;
            public string tcPhysicalfilter;
            public string tcDematfilter;
            public string tcSettlementfilter;
            public string tcExcelFileName;
            public string tcFirmFilter;
            public string tcProductfilter;
            public System.DateTime tdMarketdate;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getShortageDelivery(this.tnAngleselection, this.tnDatasessionid, this.tcBackEnd, this.tcMainstring, this.tcSubstring, this.tnOnlymismatch, this.tcShortagecriteria, this.tcExchangecode, this.tcBooktypecode, this.tnStartsettlement, this.tcNodelfilter, this.tcPhysicalfilter, this.tcDematfilter, this.tcSettlementfilter, this.tcExcelFileName, this.tcFirmFilter, this.tcProductfilter, this.tdMarketdate);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetShortageDeliveryCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getShortageDeliveryCompleted != null)
                        this.call.client.getShortageDeliveryCompleted(this.call.client, new getShortageDeliveryCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetShortDeliveryDosFileCall {
            public QuanevoDataServiceClient client;
            public Model.ShortageDeliveryEntity objShortageDeliveryEntity;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getShortDeliveryDosFile(this.objShortageDeliveryEntity);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetShortDeliveryDosFileCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getShortDeliveryDosFileCompleted != null)
                        this.call.client.getShortDeliveryDosFileCompleted(this.call.client, new getShortDeliveryDosFileCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetProbableShortDosFileCall {
            public QuanevoDataServiceClient client;
            public Model.ShortageDeliveryEntity objShortageDeliveryEntity;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getProbableShortDosFile(this.objShortageDeliveryEntity);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetProbableShortDosFileCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getProbableShortDosFileCompleted != null)
                        this.call.client.getProbableShortDosFileCompleted(this.call.client, new getProbableShortDosFileCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetShortageReportNameCall {
            public QuanevoDataServiceClient client;
            public Model.ShortageDeliveryEntity objShortageDeliveryEntity;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.GetShortageReportName(this.objShortageDeliveryEntity);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetShortageReportNameCall call;
                public System.Exception _Exception;
                public string mResult;

                public void Raise() {
                    if (this.call.client.GetShortageReportNameCompleted != null)
                        this.call.client.GetShortageReportNameCompleted(this.call.client, new GetShortageReportNameCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetAllCompaniesCall {
            public QuanevoDataServiceClient client;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getAllCompanies();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetAllCompaniesCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getAllCompaniesCompleted != null)
                        this.call.client.getAllCompaniesCompleted(this.call.client, new getAllCompaniesCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetBenMasterCall {
            public QuanevoDataServiceClient client;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getBenMaster();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetBenMasterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getBenMasterCompleted != null)
                        this.call.client.getBenMasterCompleted(this.call.client, new getBenMasterCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetStockAcrossBeneficiaryCall {
            public QuanevoDataServiceClient client;
            public string tcExchangecode;
            public string tcBendpcode;
            public string tcBendpid;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public System.DateTime tdPoadate;
            public System.DateTime tdMarketdate;
            public string tcStartcode;
            public string tcEndcode;
            public string tcBackend;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcDbfalias;
            public string tcMainstring;
            public string tcSubstring;
            public int tnEntireexchange;
            public int tnEntiredp;
            public int tnEntiredate;
            public int tnEntireclients;
            public int tnLasclients;
            public int tnLastvaluation;
            public int tnIlliquidpickup;
            public System.DateTime tdIlliquiddate;
            public string tcPerPoastring;
            public string ExcelFileName;
            public int tnEntirescrips;
            public string tcStartscripcode;
            public string tcEndscripcode;
            public int tnEntireproduct;
            public string tcProductcode;
            public int tnSebimtfclients;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getStockAcrossBeneficiary(this.tcExchangecode, this.tcBendpcode, this.tcBendpid, this.tdStartdate, this.tdEnddate, this.tdPoadate, this.tdMarketdate, this.tcStartcode, this.tcEndcode, this.tcBackend, this.tnAngleselection, this.tnDatasessionid, this.tcDbfalias, this.tcMainstring, this.tcSubstring, this.tnEntireexchange, this.tnEntiredp, this.tnEntiredate, this.tnEntireclients, this.tnLasclients, this.tnLastvaluation, this.tnIlliquidpickup, this.tdIlliquiddate, this.tcPerPoastring, this.ExcelFileName, this.tnEntirescrips, this.tcStartscripcode, this.tcEndscripcode, this.tnEntireproduct, this.tcProductcode, this.tnSebimtfclients);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetStockAcrossBeneficiaryCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getStockAcrossBeneficiaryCompleted != null)
                        this.call.client.getStockAcrossBeneficiaryCompleted(this.call.client, new getStockAcrossBeneficiaryCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetBeneficiaryPOADosFileCall {
            public QuanevoDataServiceClient client;
            public string ctxtFilename;
            public string p_OutputType;
            public int tnCopies;
            public string telnoFen;
            public string tcExchangecode;
            public string tcBendpcode;
            public string tcBendpid;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public System.DateTime tdPoadate;
            public System.DateTime tdMarketdate;
            public string tcStartcode;
            public string tcEndcode;
            public string tcBackend;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcDbfalias;
            public string tcMainstring;
            public string tcSubstring;
            public int tnEntireexchange;
            public int tnEntiredp;
            public int tnEntiredate;
            public int tnEntireclients;
            public int tnLasclients;
            public int tnLastvaluation;
            public int tnIlliquidpickup;
            public System.DateTime tdIlliquiddate;
            public string tcPerPoastring;
            public Model.BeneficiaryPOAStockEntity o;
            public int tnEntirescrips;
            public string tcStartscripcode;
            public string tcEndscripcode;
            public int tnEntireproduct;
            public string tcProductcode;
            public int tnSebimtfclients;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getBeneficiaryPOADosFile(this.ctxtFilename, this.p_OutputType, this.tnCopies, this.telnoFen, this.tcExchangecode, this.tcBendpcode, this.tcBendpid, this.tdStartdate, this.tdEnddate, this.tdPoadate, this.tdMarketdate, this.tcStartcode, this.tcEndcode, this.tcBackend, this.tnAngleselection, this.tnDatasessionid, this.tcDbfalias, this.tcMainstring, this.tcSubstring, this.tnEntireexchange, this.tnEntiredp, this.tnEntiredate, this.tnEntireclients, this.tnLasclients, this.tnLastvaluation, this.tnIlliquidpickup, this.tdIlliquiddate, this.tcPerPoastring, this.o, this.tnEntirescrips, this.tcStartscripcode, this.tcEndscripcode, this.tnEntireproduct, this.tcProductcode, this.tnSebimtfclients);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetBeneficiaryPOADosFileCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getBeneficiaryPOADosFileCompleted != null)
                        this.call.client.getBeneficiaryPOADosFileCompleted(this.call.client, new getBeneficiaryPOADosFileCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class GetClientAccFilterCall {
            public QuanevoDataServiceClient client;
            public int tnAngleselection;
            public string lcFilter;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.getClientAccFilter(this.tnAngleselection, this.lcFilter);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetClientAccFilterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.getClientAccFilterCompleted != null)
                        this.call.client.getClientAccFilterCompleted(this.call.client, new getClientAccFilterCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class ClientControlDetailsCall {
            public QuanevoDataServiceClient client;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.ClientControlDetails();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public ClientControlDetailsCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.ClientControlDetailsCompleted != null)
                        this.call.client.ClientControlDetailsCompleted(this.call.client, new ClientControlDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class ClientControlExchPrefCall {
            public QuanevoDataServiceClient client;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.ClientControlExchPref();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public ClientControlExchPrefCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    if (this.call.client.ClientControlExchPrefCompleted != null)
                        this.call.client.ClientControlExchPrefCompleted(this.call.client, new ClientControlExchPrefCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class ClientControlCall {
            public QuanevoDataServiceClient client;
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
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.ClientControl(out completion.p_OutputType, this.tdStartdate, this.tdEnddate, this.tnAngleselection, this.tnDatasessionid, this.tcBackend, this.tcDbfalias, this.tcMainstring, this.tcSubstring, this.tnIgnorefirmnumber, this.tnIgnoresubbroker, this.tdSpandate, this.tnApplycredit, this.tnIncludebenbalance, this.tdPoadate, this.tcFirmfilter, this.tnEntireZone, this.tcZoneFilter, this.tnEntireRegion, this.tcRegionfilter, this.tnEntirebranch, this.tcBranchfilter, this.tcFamilyfilter, this.tcSubgroupfilter, this.tcTeamleaderfilter, this.tcIntroducerfilter, this.tcRelmanagerfilter, this.tcDealerfilter, this.tdMarketdate, this.tnUptodate, this.PreFinancialYear, this.tnApprovedscrips);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public ClientControlCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (this.call.client.ClientControlCompleted != null)
                        this.call.client.ClientControlCompleted(this.call.client, new ClientControlCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, this.call.userState));
                }
            }
        }

        private sealed class ClientcontrolbreakupCall {
            public QuanevoDataServiceClient client;
            public int tnAngleselection;
            public string tcMainstring;
            public string tcSubstring;
            public string tcFirmFilter;
            public System.DateTime tdPoadate;
            public int tnProductgroup;
            public string tcClientcode;
            public string tcBranchcode;
            public int tnIgnorecusaaccount;
            public double tnAboveage;
            public System.DateTime tdMarketdate;
            public System.DateTime tdSpandate;
            public object userState;

            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    if (this.client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        completion.mResult = serviceClient.Clientcontrolbreakup(this.tnAngleselection, this.tcMainstring, this.tcSubstring, this.tcFirmFilter, this.tdPoadate, this.tnProductgroup, this.tcClientcode, this.tcBranchcode, this.tnIgnorecusaaccount, this.tnAboveage, this.tdMarketdate, this.tdSpandate);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public ClientcontrolbreakupCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (this.call.client.ClientcontrolbreakupCompleted != null)
                        this.call.client.ClientcontrolbreakupCompleted(this.call.client, new ClientcontrolbreakupCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, this.call.userState));
                }
            }
        }
    }
}
