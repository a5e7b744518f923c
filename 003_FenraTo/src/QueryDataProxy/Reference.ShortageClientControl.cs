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


        public void getSettlementDetailsAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getSettlementDetails(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, OptionName);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getSettlementDetails(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, OptionName);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSettlementDetailsCompleted != null)
                        this.getSettlementDetailsCompleted(this, new getSettlementDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getProbableShortageAsync(Model.ShortageDeliveryEntity param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getProbableShortage(param);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getProbableShortage(param);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getProbableShortageCompleted != null)
                        this.getProbableShortageCompleted(this, new getProbableShortageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getShortageDeliveryAsync(int tnAngleselection, int tnDatasessionid, string tcBackEnd, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcExcelFileName, string tcFirmFilter, string tcProductfilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getShortageDelivery(tnAngleselection, tnDatasessionid, tcBackEnd, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcExcelFileName, tcFirmFilter, tcProductfilter, tdMarketdate, false);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getShortageDelivery(tnAngleselection, tnDatasessionid, tcBackEnd, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcExcelFileName, tcFirmFilter, tcProductfilter, tdMarketdate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getShortageDeliveryCompleted != null)
                        this.getShortageDeliveryCompleted(this, new getShortageDeliveryCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getShortDeliveryDosFileAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getShortDeliveryDosFile(objShortageDeliveryEntity);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getShortDeliveryDosFile(objShortageDeliveryEntity);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getShortDeliveryDosFileCompleted != null)
                        this.getShortDeliveryDosFileCompleted(this, new getShortDeliveryDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getProbableShortDosFileAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getProbableShortDosFile(objShortageDeliveryEntity);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getProbableShortDosFile(objShortageDeliveryEntity);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getProbableShortDosFileCompleted != null)
                        this.getProbableShortDosFileCompleted(this, new getProbableShortDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void GetShortageReportNameAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        Model.ShortageDeliveryEntity entity = objShortageDeliveryEntity;
                        mResult = new BLL.bllShortageDelivery(this.CurrentUserObj).getShortageDeliveryRpt(entity.AngleSelection, 1, "Oracle", " ", " ", 1, entity.TransactionType, entity.ExchangeCode, entity.BookType, entity.Settlement, entity.NodelFilter, entity.PhysicalFilter, entity.DematFilter, entity.SettlementFilter, string.Empty, entity.tcProductfilter, entity.tdMarketdate, entity);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.GetShortageReportName(objShortageDeliveryEntity);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetShortageReportNameCompleted != null)
                        this.GetShortageReportNameCompleted(this, new GetShortageReportNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getAllCompaniesAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBeneficiaryPOAStock(this.CurrentUserObj).getAllCompanies();
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getAllCompanies();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getAllCompaniesCompleted != null)
                        this.getAllCompaniesCompleted(this, new getAllCompaniesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getBenMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBeneficiaryPOAStock(this.CurrentUserObj).getBenMaster();
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getBenMaster();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBenMasterCompleted != null)
                        this.getBenMasterCompleted(this, new getBenMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getStockAcrossBeneficiaryAsync(string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, string ExcelFileName, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBeneficiaryPOAStock(this.CurrentUserObj).getBeneficiaryGrid(tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, ExcelFileName, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getStockAcrossBeneficiary(tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, ExcelFileName, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getStockAcrossBeneficiaryCompleted != null)
                        this.getStockAcrossBeneficiaryCompleted(this, new getStockAcrossBeneficiaryCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getBeneficiaryPOADosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string tcExchangecode, string tcBendpcode, string tcBendpid,System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, Model.BeneficiaryPOAStockEntity o, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBeneficiaryPOAStock(this.CurrentUserObj).getBeneficiaryPOADosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, o, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getBeneficiaryPOADosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, o, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBeneficiaryPOADosFileCompleted != null)
                        this.getBeneficiaryPOADosFileCompleted(this, new getBeneficiaryPOADosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void getClientAccFilterAsync(int tnAngleselection, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBeneficiaryPOAStock(this.CurrentUserObj).getClientAccFilter(tnAngleselection, lcFilter);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getClientAccFilter(tnAngleselection, lcFilter);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientAccFilterCompleted != null)
                        this.getClientAccFilterCompleted(this, new getClientAccFilterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void ClientControlDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllClientControl(this.CurrentUserObj).ClientControlDetails();
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.ClientControlDetails();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientControlDetailsCompleted != null)
                        this.ClientControlDetailsCompleted(this, new ClientControlDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void ClientControlExchPrefAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllClientControl(this.CurrentUserObj).ClientControlExchPref();
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.ClientControlExchPref();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientControlExchPrefCompleted != null)
                        this.ClientControlExchPrefCompleted(this, new ClientControlExchPrefCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        public void ClientControlAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllClientControl(this.CurrentUserObj).ClientControl(tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, ref p_OutputType, tnApprovedscrips, false);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.ClientControl(out p_OutputType, tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientControlCompleted != null)
                        this.ClientControlCompleted(this, new ClientControlCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        public void ClientcontrolbreakupAsync(int tnAngleselection, string tcMainstring, string tcSubstring, string tcFirmFilter, System.DateTime tdPoadate, int tnProductgroup, string tcClientcode, string tcBranchcode, int tnIgnorecusaaccount, double tnAboveage, System.DateTime tdMarketdate, System.DateTime tdSpandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllClientControl(this.CurrentUserObj).Clientcontrolbreakup(tnAngleselection, tcMainstring, tcSubstring, tcFirmFilter, tdPoadate, tnProductgroup, tcClientcode, tcBranchcode, tnIgnorecusaaccount, tnAboveage, tdMarketdate, tdSpandate);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.Clientcontrolbreakup(tnAngleselection, tcMainstring, tcSubstring, tcFirmFilter, tdPoadate, tnProductgroup, tcClientcode, tcBranchcode, tnIgnorecusaaccount, tnAboveage, tdMarketdate, tdSpandate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientcontrolbreakupCompleted != null)
                        this.ClientcontrolbreakupCompleted(this, new ClientcontrolbreakupCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }
    }
}
