namespace FenraTo.MainReportProxy {
    using System;
    using System.ServiceModel;
    using System.Threading.Tasks;
    using Model;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {

        /// <summary>
        /// Runs the blocking service call on a background task and returns at once. The call's
        /// result is discarded and userState is never read, so no completion event is raised and
        /// the caller gets neither data nor the state object back through this method.
        /// </summary>
        public void getClientSubInfoAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            // Task.Factory.StartNew queues onto TaskScheduler.Current, not always the thread pool.
            // When this is called from inside a task running on a UI-bound scheduler, the blocking
            // call runs on that scheduler's thread instead.
            Task.Factory.StartNew(() =>
            {
                // Any fault from the channel or the service stays inside the returned task, which
                // is never kept or awaited. Under .NET 4.5 defaults, such an unobserved exception
                // does not end the process and is only visible through
                // TaskScheduler.UnobservedTaskException.
                getClientSubInfo(tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcBackend);
            });
        }
        
        /// <summary>
        /// Fire-and-forget wrapper. The caller cannot learn when the lookup for ClientCode finished
        /// or what it returned.
        /// </summary>
        public void getFirmNumbersAccCodeAsync(string ClientCode, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getFirmNumbersAccCode(ClientCode);
            });
        }

        /// <summary>
        /// strQuery is forwarded unchanged to the service, and nothing here checks or shapes it.
        /// </summary>
        public void getFinalSumAccCriteriaAsync(string strQuery, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getFinalSumAccCriteria(strQuery);
            });
        }
        
        /// <summary>
        /// Each call shares this client's channel with the other wrappers, so several of these
        /// tasks may be in flight on it at the same time.
        /// </summary>
        public void getFirmWithoutCurrentAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getFirmWithoutCurrent();
            });
        }

        /// <summary>
        /// Arguments are captured by the lambda when the method is called. Later reassignment of
        /// the caller's variables does not reach the call, but changes to the state of passed
        /// objects still can before the task runs.
        /// </summary>
        public void getClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend);
            });
        }

        /// <summary>
        /// The three model objects are captured by reference. If the caller mutates them before the
        /// background task serialises the request, the service may see the changed values.
        /// </summary>
        public void getClientListDOSAsync(int tnAngleselection, string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getClientListDOS(tnAngleselection, tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
            });
        }

        public void getDOSFinConfirmAsync(string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDOSFinConfirm(tcMainstring, objFileDetailsFinStatement, objFinancialGridFilter, objFinanceFilterCriteria);
            });
        }
        
        /// <summary>
        /// listFirmsWithoutCurrent is captured by reference, not copied. Adding to or removing from
        /// it on another thread while the request is being serialised can throw inside the task,
        /// where the exception goes unseen.
        /// </summary>
        public void getOpeningBalanceAsync(int tnAngleselection, Model.FinanceFilterCriteria objFinanceFilterCriteria, string _ClientCode, System.Collections.Generic.List<Model.AllCompanies> listFirmsWithoutCurrent, System.DateTime _StartDate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getOpeningBalance(tnAngleselection, objFinanceFilterCriteria, _ClientCode, listFirmsWithoutCurrent, _StartDate);
            });
        }
        
        /// <summary>
        /// Returns before the mail is handed to the service. A failed send leaves no trace for the
        /// caller, and calling this twice issues two independent sends with no deduplication here.
        /// </summary>
        public void SendEmailAsync(Model.EmailParameter _EmailParam, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                SendEmail(_EmailParam);
            });
        }
        
        public void GetFinancialReportNameAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                GetFinancialReportName(objFinanceFilterCriteria, objFinanceGridCriteria);
            });
        }

        public void getConfirmStatementDosFileAsync(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, Model.ConfirmStateFilterCriteria objConfirmStateFilterCriteria, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getConfirmStatementDosFile(ClientCode, objNotionalPrfLossFilterCriteria, objConfirmStateFilterCriteria);
            });
        }

        public void GetConfirmReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                GetConfirmReportName(objNotionalProfitLoss);
            });
        }

        /// <summary>
        /// Every positional argument is passed straight through in the same order as the
        /// synchronous contract. Reordering parameters of the same type, such as the many int
        /// flags, compiles cleanly but swaps their meaning.
        /// </summary>
        public void getoleBilldisplayAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, int tnIgnoreexchange, bool tlJustdownload, bool tlFullscripname, string tcClientcode, string tcOperationtype, string tcFirmValue, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getoleBilldisplay(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tnIgnoreexchange, tlJustdownload, tlFullscripname, tcClientcode, tcOperationtype, tcFirmValue);
            });
        }
        
        public void ClientListDetAsync(string lcFilter, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                ClientListDet(lcFilter);
            });
        }

        public void DPIDMasterDetAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                DPIDMasterDet();
            });
        }

        public void BranchMasterAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                BranchMaster();
            });
        }
        
        public void StockRegLoadDataAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                StockRegLoadData();
            });
        }

        /// <summary>
        /// Posts a change rather than reading data. Because completion is not reported, code that
        /// reads stock data right after this call may run before the update has reached the
        /// service.
        /// </summary>
        public void SetPOATransitAsync(Model.POAStockinTransit poaStockintransit, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                SetPOATransit(poaStockintransit);
            });
        }

        public void BasketAsync(string tcExchgroupvallan, string tcClientfilter, System.DateTime tdTransactiondate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                Basket(tcExchgroupvallan, tcClientfilter, tdTransactiondate);
            });
        }
    
        public void getDosBasketAsync(string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDosBasket(tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename, OptionType);
            });
        }
    
        public void getTransactionDetailsAsync(System.DateTime tdTransactiondate, string Optiontyp, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getTransactionDetails(tdTransactiondate, Optiontyp);
            });
        }

        /// <summary>
        /// Fourteen arguments are forwarded by position. Several adjacent parameters share a type,
        /// for example the int ignore flags and the two DateTime range bounds, so their order must
        /// match getSaudaregisterRefresh exactly.
        /// </summary>
        public void getSaudaregisterRefreshAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string Option, int tnZeroBrokerage, System.DateTime DtStartDate, System.DateTime DtEndDate, bool tlIgnoreDate, int tcselection, int tnIgnoreLMS, int tnIgnoreNRI, int tnIgnoreSEBIMTF, Model.SauRegParam _SauRegParam, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getSaudaregisterRefresh(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, Option, tnZeroBrokerage, DtStartDate, DtEndDate, tlIgnoreDate, tcselection, tnIgnoreLMS, tnIgnoreNRI, tnIgnoreSEBIMTF, _SauRegParam);
            });
        }
        public void getDematregisterAsync(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcScripfilter, string tcClientfilter, bool IsZoom, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDematregister(tcSettlementfilter, tcTransactiontype, tdStartdate, tdEnddate, tcScripfilter, tcClientfilter, IsZoom);
            });
        }

        /// <summary>
        /// tdTransactiondate and the start/end dates are separate DateTime values passed in that
        /// order. Swapping them is not caught at compile time.
        /// </summary>
        public void getDosDematregisterAsync(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDosDematregister(tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, tcClientfilter, IsZoom);
            });
        }

        /// <summary>
        /// _Settlement is captured by reference, with the same caveat as other list arguments about
        /// mutation before serialisation.
        /// </summary>
        public void getBrokerageAsync(System.Collections.Generic.List<Model.getSettlementMaster> _Settlement, System.DateTime tdStartdate, int tnAngleselection, string tcTransactiontype, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getBrokerage(_Settlement, tdStartdate, tnAngleselection, tcTransactiontype);
            });
        }

        public void getDosSaudaregisterAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDosSaudaregister(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, tnOnlyError);
            });
        }

        public void getDailyTransactionDosAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, System.DateTime DtStartDate, System.DateTime DtEndDate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDailyTransactionDos(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
            });
        }
        
        /// <summary>
        /// Takes no arguments, so every call asks the service to perform the same save again.
        /// Overlapping calls are not prevented here.
        /// </summary>
        public void LDSave_DematPenToInProcAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                LDSave_DematPenToInProc();
            });
        }

        public void getCashBankStatDetailAsync(string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getCashBankStatDetail(PreFinancialYear);
            });
        }

        /// <summary>
        /// tnOpeningbalance is a double and is forwarded unchanged, so any binary rounding already
        /// present in the value reaches the service as is.
        /// </summary>
        public void getCashBankStatRefreshAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string OptionTyp, string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getCashBankStatRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, OptionTyp, PreFinancialYear);
            });
        }

        public void getDosCBankStatementAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDosCBankStatement(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
            });
        }

        public void getBankRecoClientAsync(string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getBankRecoClient(PreFinancialYear);
            });
        }

        public void getBankrecoAsync(string tcBankcode, System.DateTime tdOpendate, int tnRecomade, string PreFinancialYear, int tnUsevaluedate, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getBankreco(tcBankcode, tdOpendate, tnRecomade, PreFinancialYear, tnUsevaluedate);
            });
        }

        public void getDosBankrecoAsync(string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDosBankreco(tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear);
            });
        }
                
        /// <summary>
        /// PreFinancialYear defaults to an empty string, not null, when omitted. Whatever the
        /// service does with an empty value is what callers get by leaving it out.
        /// </summary>
        public void getCashBankRegiAsync(int tnClientAngleselection, string OptionName, string PreFinancialYear = "", object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getCashBankRegi(tnClientAngleselection, OptionName, PreFinancialYear);
            });
        }

        /// <summary>
        /// Of eighteen forwarded values, many int/string pairs act as "entire" flags with matching
        /// filters, such as tnEntireZone with tcZonefilter. They are passed as given, with no
        /// consistency check between the pair.
        /// </summary>
        public void getcashbankdetailsAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getcashbankdetails(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, PreFinancialYear);
            });
        }

        /// <summary>
        /// Twenty-four arguments are forwarded by position. The order differs from
        /// getcashbankdetails, for example tnEntirebranch comes later here, so the two wrappers
        /// cannot share an argument list.
        /// </summary>
        public void getcashbankDosAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getcashbankDos(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName, tncopgReportoutput, tnEntireexchange, tnEntirebranch, TelnoFen, tnEntFirm, Firmname, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcproductDisp, PreFinancialYear);
            });
        }

        /// <summary>
        /// Updates posted data using the selected rows and series list, both captured by reference.
        /// Clearing or editing selectItem in the UI right after this call can change or break what
        /// is sent.
        /// </summary>
        public void UpdateProcessGridAsync(System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string ccboCbcode, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, bool RevDtEntDt, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                UpdateProcessGrid(selectItem, BancrecoYN, nchkEntNarr, ccboCbcode, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, RevDtEntDt, PickupSearies);
            });
        }

        public void getDosBankrecoSummaryAsync(System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getDosBankrecoSummary(tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
            });
        }

        /// <summary>
        /// The single parameter object is captured by reference, and the same mutation caveat
        /// applies.
        /// </summary>
        public void getBankrecoSummaryDetailsAsync(Model.ModBankSumParamSC _Param, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getBankrecoSummaryDetails(_Param);
            });
        }

        public void getCashBankLOGRegiDeatilsAsync(object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getCashBankLOGRegiDeatils();
            });
        }

        public void getCashCankLOGregRefreshAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnAngleselection, string PreFinancialYear, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                getCashCankLOGregRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnAngleselection, PreFinancialYear);
            });
        }

        /// <summary>
        /// Like UpdateProcessGrid but without ccboCbcode and RevDtEntDt. Outcome and errors are not
        /// reported back, so a caller that refreshes the log immediately afterwards may still see
        /// the old rows.
        /// </summary>
        public void UpdateProcessCashbankLogAsync(System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies, object userState = null) {
            Task.Factory.StartNew(() =>
            {
                UpdateProcessCashbankLog(selectItem, BancrecoYN, nchkEntNarr, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, PickupSearies);
            });
        }
    }
}
