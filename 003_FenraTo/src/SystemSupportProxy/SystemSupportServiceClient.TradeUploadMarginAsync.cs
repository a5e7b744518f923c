namespace FenraTo.SystemSupportProxy {
    using System;


    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {

		#region GetClMktRateImport
        public event System.EventHandler<GetClMktRateImportCompletedEventArgs> GetClMktRateImportCompleted;

        public void GetClMktRateImportAsync(string FileName, string lcCalledState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        string lcMessage = string.Empty;
                        mResult = new BLL.bllClMktRateImp(this.CurrentUserObj).GetImportMktRate(FileName, lcCalledState, null, ref lcMessage);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.GetClMktRateImport(FileName, lcCalledState);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetClMktRateImportCompleted != null)) {
                        this.GetClMktRateImportCompleted(this, new GetClMktRateImportCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region getSettlementmaster_RBIRef
        public event System.EventHandler<getSettlementmaster_RBIRefCompletedEventArgs> getSettlementmaster_RBIRefCompleted;

        public void getSettlementmaster_RBIRefAsync(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, string OptionCalled, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                System.Collections.Generic.List<Model.SampleFiles> loSampleFile = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllClMktRateImp(this.CurrentUserObj).getSettlementMaster(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, OptionCalled, ref loSampleFile);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.getSettlementmaster_RBIRef(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, OptionCalled, out loSampleFile);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSettlementmaster_RBIRefCompleted != null)) {
                        this.getSettlementmaster_RBIRefCompleted(this, new getSettlementmaster_RBIRefCompletedEventArgs(new object[] { mResult, loSampleFile }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region getSettlementmaster
        public event System.EventHandler<getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;

        public void getSettlementmasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string strRoleName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                System.Collections.Generic.List<Model.SampleFiles> loSampleFiles = new System.Collections.Generic.List<Model.SampleFiles>();
                Model.clsZipFile mResult = null;
                System.Collections.Generic.List<Model.ModSettleExchMast> _clientList = null;
                bool SaveButton = false;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).getSettlementMaster(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, ref _clientList, ref SaveButton, strRoleName, ref loSampleFiles);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.getSettlementmaster(out _clientList, out SaveButton, out loSampleFiles, tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, strRoleName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSettlementmasterCompleted != null)) {
                        this.getSettlementmasterCompleted(this, new getSettlementmasterCompletedEventArgs(new object[] { mResult, _clientList, SaveButton, loSampleFiles }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region fn_getclientnetrate
        public event System.EventHandler<fn_getclientnetrateCompletedEventArgs> fn_getclientnetrateCompleted;

        public void fn_getclientnetrateAsync(string icexchcode, string icexchangeoperation, string icbooktypecode, double inproductcode, string icclientcode, string icinternalclientcode, string icscripcode, System.DateTime idtransactiondate, string icbuyselltype, double inmarketrate, double instrikeprice, string icinstrumenttype, double inquantity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).fn_getclientnetrate(icexchcode, icexchangeoperation, icbooktypecode, inproductcode, icclientcode, icinternalclientcode, icscripcode, idtransactiondate, icbuyselltype, inmarketrate, instrikeprice, icinstrumenttype, inquantity);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.fn_getclientnetrate(icexchcode, icexchangeoperation, icbooktypecode, inproductcode, icclientcode, icinternalclientcode, icscripcode, idtransactiondate, icbuyselltype, inmarketrate, instrikeprice, icinstrumenttype, inquantity);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.fn_getclientnetrateCompleted != null)) {
                        this.fn_getclientnetrateCompleted(this, new fn_getclientnetrateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        #endregion
		
		#region GetClAuotTrdUpload
        public event System.EventHandler<GetClAuotTrdUploadCompletedEventArgs> GetClAuotTrdUploadCompleted;

        public void GetClAuotTrdUploadAsync(string FileName, string TrnDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                System.Collections.Generic.List<Model.ModAutoUploadResponse> loResponse = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).getAuotTrdUpload(FileName, TrnDate, ref loResponse, null);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.GetClAuotTrdUpload(FileName, TrnDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetClAuotTrdUploadCompleted != null)) {
                        this.GetClAuotTrdUploadCompleted(this, new GetClAuotTrdUploadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region Tradeupload
        public event System.EventHandler<TradeuploadCompletedEventArgs> TradeuploadCompleted;

        public void TradeuploadAsync(string tcExchangecode, string tcBooktypecode, int tnVallan, string tcTradesxmlfile, string tcOperation, System.DateTime tdTransactiondate, string tcBooktype, string tcMembercode, bool tlClienttoclient, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                bool mResult = false;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).Tradeupload(tcExchangecode, tcBooktypecode, tnVallan, tcTradesxmlfile, tcOperation, tdTransactiondate, tcBooktype, tcMembercode, tlClienttoclient);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.Tradeupload(tcExchangecode, tcBooktypecode, tnVallan, tcTradesxmlfile, tcOperation, tdTransactiondate, tcBooktype, tcMembercode, tlClienttoclient);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.TradeuploadCompleted != null)) {
                        this.TradeuploadCompleted(this, new TradeuploadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region getScripName
        public event System.EventHandler<getScripNameCompletedEventArgs> getScripNameCompleted;

        public void getScripNameAsync(string tcScripcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).fn_getScripName(tcScripcode);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.getScripName(tcScripcode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getScripNameCompleted != null)) {
                        this.getScripNameCompleted(this, new getScripNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region ExportWMSReport
        public event System.EventHandler<ExportWMSReportCompletedEventArgs> ExportWMSReportCompleted;

        public void ExportWMSReportAsync(Model.ModSydaliaWmsReport ModWMCReport, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile SaveFile = null;
                string lcJavellinSuccessFileName = string.Empty;
                string lcJavellingErrorFileName = string.Empty;
                string lcJavellingLedgerFileName = string.Empty;
                string FileStatus = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllSydaliaWMSReport(this.CurrentUserObj).SpJavelineexport(ModWMCReport, ref SaveFile, ref lcJavellinSuccessFileName, ref lcJavellingErrorFileName, ref lcJavellingLedgerFileName, ref FileStatus);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.ExportWMSReport(out SaveFile, out lcJavellinSuccessFileName, out lcJavellingErrorFileName, out lcJavellingLedgerFileName, out FileStatus, ModWMCReport);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ExportWMSReportCompleted != null)) {
                        this.ExportWMSReportCompleted(this, new ExportWMSReportCompletedEventArgs(new object[] { mResult, SaveFile, lcJavellinSuccessFileName, lcJavellingErrorFileName, lcJavellingLedgerFileName, FileStatus }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region ExchangeListIntialized
        public event System.EventHandler<ExchangeListIntializedCompletedEventArgs> ExchangeListIntializedCompleted;

        public void ExchangeListIntializedAsync(System.DateTime tdTrandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllImportPcMargin(this.CurrentUserObj).getExchDetails(tdTrandate);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.ExchangeListIntialized(tdTrandate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ExchangeListIntializedCompleted != null)) {
                        this.ExchangeListIntializedCompleted(this, new ExchangeListIntializedCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region getGridData
        public event System.EventHandler<getGridDataCompletedEventArgs> getGridDataCompleted;

        public void getGridDataAsync(string Exchange, string Operator, System.DateTime tdTransactiondate, short tnAngleSelection, int tnApplyreversemargin, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string CsvFileName = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllImportPcMargin(this.CurrentUserObj).getGridData(Exchange, Operator, tdTransactiondate, tnAngleSelection, tnApplyreversemargin, ref CsvFileName);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.getGridData(out CsvFileName, Exchange, Operator, tdTransactiondate, tnAngleSelection, tnApplyreversemargin);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getGridDataCompleted != null)) {
                        this.getGridDataCompleted(this, new getGridDataCompletedEventArgs(new object[] { mResult, CsvFileName }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region SavepcMargin
        public event System.EventHandler<SavepcMarginCompletedEventArgs> SavepcMarginCompleted;

        public void SavepcMarginAsync(System.Collections.Generic.List<Model.ModImportPcMargin> Exchlist, string tcFileName, System.DateTime tdTrandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                bool mResult = false;
                Model.clsZipFile mcCollatfile = null;
                Model.clsZipFile mcSpanlevied = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllImportPcMargin(this.CurrentUserObj).SaveImportpcmargin(Exchlist, tcFileName, tdTrandate, ref mcCollatfile, ref mcSpanlevied);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.SavepcMargin(out mcCollatfile, out mcSpanlevied, Exchlist, tcFileName, tdTrandate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SavepcMarginCompleted != null)) {
                        this.SavepcMarginCompleted(this, new SavepcMarginCompletedEventArgs(new object[] { mResult, mcCollatfile, mcSpanlevied }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		#region getExchangefilename


        public void getExchangefilenameAsync(System.Collections.Generic.List<Model.getExchangemaster> lolist, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllMarginMoney(this.CurrentUserObj).getExchangefilename(lolist, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.getExchangefilename(lolist, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getExchangefilenameCompleted != null)) {
                        this.getExchangefilenameCompleted(this, new getExchangefilenameCompletedEvenArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		#region SaveIntCalc


        public void SaveIntCalcAsync(Model.ModBreakupParamSC _Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).SaveIntCalc(_Param);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.SaveIntCalc(_Param);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SaveIntCalcCompleted != null)) {
                        this.SaveIntCalcCompleted(this, new SaveIntCalcCompletedEvenArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region Margin
        public event System.EventHandler<MarginCompletedEventArgs> MarginCompleted;

        public void MarginAsync(string tdTransactiondate, int tnEntireclients, System.Collections.Generic.List<Model.getExchangemaster> loExchGrd, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string NcdxHeader = string.Empty;
                string tcXmlmarginfile = string.Empty;
                string Icexheader = string.Empty;
                string NmceHeader = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllMarginMoney(this.CurrentUserObj).Margin(tdTransactiondate, tnEntireclients, ref NcdxHeader, ref tcXmlmarginfile, ref Icexheader, ref NmceHeader, loExchGrd);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.Margin(out NcdxHeader, out tcXmlmarginfile, out Icexheader, out NmceHeader, tdTransactiondate, tnEntireclients, loExchGrd);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.MarginCompleted != null)) {
                        this.MarginCompleted(this, new MarginCompletedEventArgs(new object[] { mResult, NcdxHeader, tcXmlmarginfile, Icexheader, NmceHeader }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
		
		#region globalmarginsave
        public event System.EventHandler<globalmarginsaveCompletedEventArgs> globalmarginsaveCompleted;

        public void globalmarginsaveAsync(System.DateTime tdTransactiondate, string tcXmlmarginfile, string tcMarginbreakupXmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                bool mResult = false;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllMarginMoney(this.CurrentUserObj).globalmarginsave(tdTransactiondate, tcXmlmarginfile, tcMarginbreakupXmlfile);
                    }
                    else {
                        SystemSupportServiceClient loClient = ServiceFactory.CreateSystemSupportClient();
                        mResult = loClient.globalmarginsave(tdTransactiondate, tcXmlmarginfile, tcMarginbreakupXmlfile);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.globalmarginsaveCompleted != null)) {
                        this.globalmarginsaveCompleted(this, new globalmarginsaveCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
		}
        #endregion
    }
}
