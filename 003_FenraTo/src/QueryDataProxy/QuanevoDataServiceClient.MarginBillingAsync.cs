namespace FenraTo.QueryDataProxy {
    using System;
    using System.Threading.Tasks;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getPortfolioDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                string OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllCashSegmentCumulative objCashSegmentCumulative = new BLL.bllCashSegmentCumulative(this.CurrentUserObj);
                        objClientInfoResult = objCashSegmentCumulative.getPortfolioDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, tnFileType, tncopies, tcfilename, tcOptionType, tcCriteria, ref OutputType);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getPortfolioDosFile(out OutputType, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, tnFileType, tncopies, tcfilename, tcOptionType, tcCriteria);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getPortfolioDosFileCompleted != null))
                        this.getPortfolioDosFileCompleted(this, new getPortfolioDosFileCompletedEventArgs(new object[] { objClientInfoResult, OutputType }, _Exception, false, userState));
                }));
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getExchProductDetailsAsync(System.DateTime tdTransactiondate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllIntialMarginStatement objInitialMarginStatement = new BLL.bllIntialMarginStatement(this.CurrentUserObj);
                        objClientInfoResult = objInitialMarginStatement.getExchProductDetails(tdTransactiondate);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getExchProductDetails(tdTransactiondate);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getExchProductDetailsCompleted != null))
                        this.getExchProductDetailsCompleted(this, new getExchProductDetailsCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// To load initial margin report screen
        /// </summary>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getIntialMarginGridAsync(Model.InitialMarginParam tcInitialMarginParam, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllIntialMarginStatement objInitialMarginStatement = new BLL.bllIntialMarginStatement(this.CurrentUserObj);
                        objClientInfoResult = objInitialMarginStatement.LoadIntiakMarginGrid(tcInitialMarginParam);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getIntialMarginGrid(tcInitialMarginParam);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getIntialMarginGridCompleted != null))
                        this.getIntialMarginGridCompleted(this, new getIntialMarginGridCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// To get corresponding client codes
        /// </summary>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getIntialMarginClientlistAsync(int _Angleselection, string _Ordercriteria, string _Fostring, string _StartClientCode, string _EndClientCode, string _StartClientName, string _EndClientName, string _ClientFilter, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllIntialMarginStatement objInitialMarginStatement = new BLL.bllIntialMarginStatement(this.CurrentUserObj);
                        objClientInfoResult = objInitialMarginStatement.getClientList(_Angleselection, _Ordercriteria,_Fostring,_StartClientCode, _EndClientCode, _StartClientName, _EndClientName, _ClientFilter);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getIntialMarginClientlist(_Angleselection, _Ordercriteria, _Fostring, _StartClientCode, _EndClientCode, _StartClientName, _EndClientName,_ClientFilter);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getIntialMarginClientlistCompleted != null))
                        this.getIntialMarginClientlistCompleted(this, new getIntialMarginClientlistCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// To DOS output for intial margin statemetnt
        /// </summary>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getDosInitialmarginAsync(Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                string OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllIntialMarginStatement objInitialMarginStatement = new BLL.bllIntialMarginStatement(this.CurrentUserObj);
                        objClientInfoResult = objInitialMarginStatement.getDosInitialmargin(tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp, ref OutputType,1);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getDosInitialmargin(out OutputType, tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosInitialmarginCompleted != null))
                        this.getDosInitialmarginCompleted(this, new getDosInitialmarginCompletedEventArgs(new object[] { objClientInfoResult, OutputType }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getStockLimitVioDosFileAsync(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, string txtfilename, int tnCopies, string tcTelnofen, int tnAscenorder, string tcOrderwise, double tnTurnover, string tcOutputType, string tcPoadate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllstocklimitviolation objLimitstocklimitviolation = new BLL.bllstocklimitviolation(this.CurrentUserObj);
                        objClientInfoResult = objLimitstocklimitviolation.getStocklimitViolationDosFile(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, txtfilename, tnCopies, tcTelnofen, tnAscenorder, tcOrderwise, tnTurnover, tcOutputType,tcPoadate);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getStockLimitVioDosFile(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, txtfilename, tnCopies, tcTelnofen, tnAscenorder, tcOrderwise, tnTurnover, tcOutputType, tcPoadate);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getStockLimitVioDosFileCompleted != null))
                        this.getStockLimitVioDosFileCompleted(this, new getStockLimitVioDosFileCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getStockLimitViolationAsync(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllstocklimitviolation objLimitstocklimitviolation = new BLL.bllstocklimitviolation(this.CurrentUserObj);
                        objClientInfoResult = objLimitstocklimitviolation.getNBFCScripExpo(tcfirmnumber, tdPOAdate, tnIgnorefirm,tcNBFCfirmnumber,tnAscendingorder, tcOrderwise);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getStockLimitViolation(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, tnAscendingorder, tcOrderwise);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getStockLimitViolationCompleted != null))
                        this.getStockLimitViolationCompleted(this, new getStockLimitViolationCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getStocklimitMasterAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllstocklimitviolation objLimitstocklimitviolation = new BLL.bllstocklimitviolation(this.CurrentUserObj);
                        objClientInfoResult = objLimitstocklimitviolation.GetFirm(ref RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getStocklimitMaster(out RoleButton);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getStocklimitMasterCompleted != null))
                        this.getStocklimitMasterCompleted(this, new getStocklimitMasterCompletedEventArgs(new object[] { objClientInfoResult, RoleButton }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetExchangesAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllInterSettlementTransfer objBllInterSettlementTransfer = new BLL.bllInterSettlementTransfer(this.CurrentUserObj);
                        objClientInfoResult = objBllInterSettlementTransfer.GetExchanges();
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.GetExchanges();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetExchangesCompleted != null))
                        this.GetExchangesCompleted(this, new GetExchangesCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getSavedSettlementsAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBllBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBllBillDataGeneration.getSavedSettlements();
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getSavedSettlements();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSavedSettlementsCompleted != null))
                        this.getSavedSettlementsCompleted(this, new getSavedSettlementsCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getSelectionDetailsAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.getSelectionDetails(ref RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getSelectionDetails(out RoleButton);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSelectionDetailsCompleted != null))
                        this.getSelectionDetailsCompleted(this, new getSelectionDetailsCompletedEventArgs(new object[] { objClientInfoResult, RoleButton }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getSettlementmasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                int nCommodity = 0;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.getSettlementMaster(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, ref nCommodity);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getSettlementmaster(out nCommodity, tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSettlementmasterCompleted != null))
                        this.getSettlementmasterCompleted(this, new getSettlementmasterCompletedEventArgs(new object[] { objClientInfoResult, nCommodity }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getJVDetailsAsync(string _FilterCriteria, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.getJVDetails(_FilterCriteria);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getJVDetails(_FilterCriteria);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getJVDetailsCompleted != null))
                        this.getJVDetailsCompleted(this, new getJVDetailsCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getClientInfoAsync(string _Filter, int _AngleSelection, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.getClientInfo(_Filter, _AngleSelection);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getClientInfo(_Filter, _AngleSelection);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getClientInfoCompleted != null))
                        this.getClientInfoCompleted(this, new getClientInfoCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getBillPrefixAsync(string _MainFilter, string _SubFilter, int _AngleSelection, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.getBillPrefix(_MainFilter, _SubFilter, _AngleSelection);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.getBillPrefix(_MainFilter, _SubFilter, _AngleSelection);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBillPrefixCompleted != null))
                        this.getBillPrefixCompleted(this, new getBillPrefixCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void ExecuteProceduresAsync(Model.BillDataGenerationEntity objBillDataGenerationEntity, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                System.String objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.ExecuteProcedures(objBillDataGenerationEntity, true);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.ExecuteProcedures(objBillDataGenerationEntity);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ExecuteProceduresCompleted != null))
                        this.ExecuteProceduresCompleted(this, new ExecuteProceduresCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void Execute_ContractNumberAsync(System.Collections.Generic.List<Model.BillDataGenerationEntity> objBillDataGenerationEntity, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objBillDataGeneration = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objBillDataGeneration.Execute_ContractNumber(objBillDataGenerationEntity);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objQryporxy.Execute_ContractNumber(objBillDataGenerationEntity);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.Execute_ContractNumberCompleted != null))
                        this.Execute_ContractNumberCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                }));
            });
        }

        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void ValidateBillDataGenerationAsync(Model.BillDataGenerationEntity _objBillDataGenerationEntity, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                System.String objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllValidateBillDataGeneration objBillDataGeneration = new BLL.bllValidateBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.ValidateBillDataGeneration(_objBillDataGenerationEntity, true);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.ValidateBillDataGeneration(_objBillDataGenerationEntity);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ValidateBillDataGenerationCompleted != null))
                        this.ValidateBillDataGenerationCompleted(this, new ValidateBillDataGenerationCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GlobalBillDataGenerationAsync(System.Collections.Generic.List<Model.BillDataGenerationEntity> _objBillDataGenerationEntity, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                System.String objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllValidateBillDataGeneration objBillDataGeneration = new BLL.bllValidateBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objBillDataGeneration.GlobalBillDataGeneration(_objBillDataGenerationEntity);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.GlobalBillDataGeneration(_objBillDataGenerationEntity);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GlobalBillDataGenerationCompleted != null))
                        this.GlobalBillDataGenerationCompleted(this, new GlobalBillDataGenerationCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
        
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void CreateXMLfileAsync(byte[] objByte, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile objClientInfoResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllBillDataGeneration objbill = new BLL.bllBillDataGeneration(this.CurrentUserObj);
                        objClientInfoResult = objbill.CreateXMLfile(objByte);
                    }
                    else
                    {
                        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQryporxy = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                        objClientInfoResult = objQryporxy.CreateXMLfile(objByte);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.CreateXMLfileCompleted != null))
                        this.CreateXMLfileCompleted(this, new CreateXMLfileCompletedEventArgs(new object[] { objClientInfoResult }, _Exception, false, userState));
                }));
            });
        }
    }
}
