namespace FenraTo.SystemSupportProxy
{
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService
    {
        /// <summary>
        /// Each method in this class returns void and discards the Task that Task.Factory.StartNew
        /// creates, so a caller gets no handle to wait on or observe the queued work. The call
        /// returns as soon as the task is queued.
        /// </summary>
        public void ImportAdhocFileAsync(string tcFileName, string OptionName, string lcmainfilename, bool lbStockhold, object userState =null)
        {
            // Task.Factory.StartNew with no scheduler argument runs on TaskScheduler.Current, not
            // always on the thread pool. When this method is called from inside a task running on
            // a UI scheduler, the work is queued to that scheduler instead.
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getExpoDemattransAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetChatMessageAsync(string tcMessage, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getMasterLabelidentifierAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void updateMasterlabelAsync(string tcMstLblxmlfile, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getDalvezoMenuAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void UpdateDalvezoMenuSecurityAsync(string CfileName, string CroleID, string cSameAsUserName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getSettleMastImportAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ExProcDeleteOpeningDetAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void TerminalUpdateAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getBranchCodeAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getDirectPayoutddetailsAsync(string fileName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getAutobenformulaAsync(string fileName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SaveDirectpayoutAsync(string fileName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ExportDirectpayoutAsync(Model.modDirectPayoutparam param, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getreportdetailsAsync(string CalledFrom, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// RptCode is optional and comes before userState. A caller that passes only a state object
        /// must name the userState argument, or the object will not bind to the string parameter.
        /// </summary>
        public void getReportwiseBodyAsync(string RptCode="", object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SaveMailBodyAsync(System.Collections.Generic.List<Model.ReportDetailsEmailSend> listreports, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getClientdetailsAsync(string Calledfrom, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getClientFiltereddetailsAsync(string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, System.Collections.Generic.List<Model.SendEmailClientDetails> listClients, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ServerfileuploadAsync(string tcSourcefile, string tcFilename, Model.modSendEmail param, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getInternetTradingvolumeAsync(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnStrikepriceplusprem, string tcClientCode, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getDosInternetTradingvolumeAsync(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void CALTATRAContractSCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstCALTATRAContract, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void FileImpExpstatAsync(int tnTrandatechk, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ExportNotionalDematAsync(Model.modDirectPayoutparam param, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void CtclExportAsync(string tcExchange, string tcOperation, int tnchkSuccessflag, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetCreateNewFinancialYearAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetTestConnectionAsync(string vUserName, string vPassword, string vServiceName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SetNewFinancialYearAsync(System.Collections.Generic.List<Model.SystemSupport.modCreateNewFinancialYear> vFile, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SetSystemConfigurationAsync(Model.SystemSupport.modSystemConfigure vSystemConfigure, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// The parameters are positional and many neighbours share a type: runs of string, string,
        /// int for exchange, book type and settlement. If the order is changed here, existing
        /// callers still compile but pass their values into the wrong slots.
        /// </summary>
        public void getSebiMTFDetailsAsync(
            int tnProductcode, 
            string tcProducttype, 
            System.DateTime tdTransactiondate, 
            string tcExchangecode, 
            string tcBooktypecode, 
            int tnSettlement, 
            string tcSecExchangecode, 
            string tcSecBooktypecode, 
            int tnSecSettlement, 
            string tcBuyExchangecode, 
            string tcBuyBooktypecode, 
            int tnBuySettlement, 
            string tcSecBuyExchangecode, 
            string tcSecBuyBooktypecode, 
            int tnSecBuySettlement, 
            int tnIgnorePrevioustrades, 
            System.DateTime tdPreviousdate, 
            int tnPartialsquareoff, 
            string tcT1Booktypecode, 
            int tnT1Settlement, 
            string tcT1SqBooktypecode, 
            int tnT1SqSettlement, 
            object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// As with getSebiMTFDetailsAsync, adjacent int and DateTime parameters accept each other's
        /// arguments without a compile error. Keep the order stable, or have callers use named
        /// arguments when adding or moving a parameter.
        /// </summary>
        public void ExportSebiMTFDetailsAsync(
            int tnProductcode, 
            string tcProducttype, 
            System.DateTime tdTransactiondate, 
            string tcOperation, 
            string tcXmlFilename, 
            double tnTotalfundsrequired, 
            string tcBuyExchangecode, 
            string tcBuyBooktypecode, 
            int tnBuySettlement, 
            string tcSecOperation, 
            string tcBuySecExchangecode, 
            string tcBuySecBooktypecode, 
            int tnBuySecSettlement, 
            System.DateTime tdMarketdate, 
            int tnApplyelmrate, 
            int tnNewformat, 
            System.DateTime tdFinancedate, 
            System.DateTime tdFinanceplusdate, 
            int tnIncluderepledgestocks, 
            int tnActualLedgermethod, 
            string tcSqExchangecode, 
            string tcSqBooktypecode, 
            int tnSqSettlement, 
            int tnIgnorePrevioustrades, 
            System.DateTime tdPreviousdate, 
            int tnPartialsquareoff, 
            int tnUseAgreementnumber, 
            string tcT1Booktypecode, 
            int tnT1Settlement, 
            string tcT1SqBooktypecode, 
            int tnT1SqSettlement, 
            object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getProductMasterAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getOperatorWiseSecurityAsync(string Coperator, string OptionType, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getOperatorWiseDetailsAsync(string OptionType, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SaveOperatorWiseDetailAsync(string tcFilename, string OptionType, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ImportPoolTransctionAsync(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetSebiMtfdataAsync(string tcExchange, string tcfilename, string tcOperation, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// This signature carries 34 values before userState, several of them DateTime in a row:
        /// ledger-upto, transaction, transaction-plus-2 and buy-in dates. Reordering any of them
        /// silently swaps dates at every call site that passes them by position.
        /// </summary>
        public void PayoutuploadAsync(
            int tnDatasessionid, 
            string tcCashsettlementfilter, 
            string tcPhysicalsettlementfilter, 
            string tcDematsettlementfilter, 
            string tcPayinpayoutsettlementfilter, 
            string tcExCashsettlementfilter, 
            string tcSource, 
            string tcDematdetails, 
            string tcFilename, 
            string tcFileDirectory, 
            string tcExchangecode, 
            string tcBooktypecode, 
            int tnSettlement, 
            string tcDepository, 
            System.DateTime tdLedgerupto, 
            System.DateTime tdTransactiondate, 
            System.DateTime tdTransactionplus2date, 
            System.DateTime tdBuyindate, 
            string tcPayoutallocation, 
            string tcNodeliverysettlementfilter, 
            int tnNextsalesdeliveryfirst, 
            int tnTilldateholding, 
            System.DateTime tdHoldingupto, 
            int tnGrossPayin, 
            bool DeleteDP89, 
            int tnSettlementtype, 
            string tcIgnorePayinpayoutsettlementfilter, 
            int tnDp57enabled, 
            int tnMultidp, 
            string tcOddlotBooktypecode, 
            int tnOddlotSettlement, 
            int tnAdjustPledgeqty, 
            System.DateTime tdPledgedate, 
            string tcMainFilename, 
            object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getClientmasterdetailsAsync(string tcExchangecode, string tcClientcode, int tnProductcode, string tcDepository, System.DateTime tdLedgerupto, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getClientlisttableAsync(string tcMainfilter, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// tlDirectupload is a bool and tnBlockrecord an int, so swapping them by position does not
        /// compile. The DateTime and string neighbours before them do swap silently.
        /// </summary>
        public void SavePayoutuploadAsync(string tcSource, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdTransactiondate, string tcPayoutxmlfile, int tnHoldalwaysclear, System.DateTime tdPayoutdate, string tcDematdetails, System.DateTime tdDeliveryoutdate, bool tlDirectupload, int tnBlockrecord, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// This shares many leading parameters with PayoutuploadAsync, but the order diverges after
        /// tcFileDirectory: there is no tcSource here, and tdTransactiondate is last. Arguments
        /// copied from a PayoutuploadAsync call cannot be reused position for position.
        /// </summary>
        public void DirectPayoutuploadAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, string tcNodeliverysettlementfilter, string tcExchangeOperation, System.DateTime tdNextSettleDate, int tnSettlementtype, string tcMainFilename, System.DateTime tdTransactiondate, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// The dictionary is captured by reference and not copied. Changes the caller makes after
        /// this returns are visible to anything that later reads _Param.
        /// </summary>
        public void UpdateTilesThmAsync(System.Collections.Generic.Dictionary<string, byte[]> _Param, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getBackImgColrAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void FrrNowVarmarginAsync(System.DateTime tdIlliquiddate, string tcScripmasterfile, string tcBsebhavcopycsvfile, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SaveFrrNowVarmarginAsync(System.DateTime tdTransct, string tcSaveFile, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getMenuDetailaAsync(bool tilemasterForm, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void UpdateMenusTilesAsync(string tcXmlfile, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetStronPassAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetDetailAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void saveResetSessionAsync(string tcOperator, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
    }
}
