namespace FenraTo.QueryDataProxy
{
    using System.Diagnostics;
    using System.Windows;
    using System;
    using System.Collections.Generic;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    using System.ServiceModel;
    using FenraTo;
    using Model;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveCriteriaCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> RunProceduresCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveNotionalProfitLossCompleted;

        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;

        private Exception _Exception = null;
        private List<string> RoleButton = new List<string>();
        private string[] RoleButtonArrey = null;
        private bool TwoTier = ((App)App.Current).TwoTier;
        private AppControls.SearchWindow _SearchWindow = null;
        Model.modUser CurrentUserObj = new Model.modUser
        {
            UserName = ((App)App.Current).gcUserid,
            DataString = ((App)App.Current).gcDataString,
            Password = ((App)App.Current).gcUserPass,
            FirmNumber = ((App)App.Current).gcFirmnumber,
            FinancialYear=((App)App.Current).gcFinancialYear,
            CINNumber = CurrentCompany.CiNumber,
            BranchID = CurrentCompany.BranchId,
            CompanyAddress1 = CurrentCompany.address1,
            CompanyAddress2 = CurrentCompany.address2,
            TelnoFen = CurrentCompany.Telnofen,
            FromEmailAddress = "",
            FromEmailDisplayName = "",
            OleClass = CurrentUser.OleClass
        };

        public QuanevoDataServiceClient() {
        }

        public QuanevoDataServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }

        public QuanevoDataServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public QuanevoDataServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public QuanevoDataServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        public Model.clsZipFile getDelSharesClList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate) {
            return base.Channel.getDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
        }

        public Model.clsZipFile getDelSharesDematDosFile(string Clientcodes, Model.DelSharesDematCriteria objDelSharesDematCriteria) {
            return base.Channel.getDelSharesDematDosFile(Clientcodes, objDelSharesDematCriteria);
        }

        public Model.clsZipFile getGlobalDelSharesDemat(int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, string tcProductFilter, System.DateTime tdMarketdate) {
            return base.Channel.getGlobalDelSharesDemat(tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, tcProductFilter, tdMarketdate);
        }

        public Model.clsZipFile getGlobalDelSharesClList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate) {
            return base.Channel.getGlobalDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
        }

        public Model.clsZipFile getGlobalDelSharesDosFile(string ClientCode, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria) {
            return base.Channel.getGlobalDelSharesDosFile(ClientCode, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, objUltimateStatusDeliveryCriteria);
        }

        public Model.clsZipFile getSettleDate(string tcExchange, string tcBooktype, int tnSettlement) {
            return base.Channel.getSettleDate(tcExchange, tcBooktype, tnSettlement);
        }

        public Model.clsZipFile getDematClient() {
            return base.Channel.getDematClient();
        }

        public Model.clsZipFile getDematHldgsDatfiles(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, string ReportLocation, string tcDigitalprovider, System.DateTime tdStartdate, System.DateTime tdEnddate, string DigitalFileName) {
            return base.Channel.getDematHldgsDatfiles(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend, ReportLocation, tcDigitalprovider, tdStartdate, tdEnddate, DigitalFileName);
        }

        public Model.clsZipFile getDematClientList(string tcMainstring, string tcSubstring) {
            return base.Channel.getDematClientList(tcMainstring, tcSubstring);
        }

        public Model.clsZipFile demattransaction(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter) {
            return base.Channel.demattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter);
        }

        public Model.clsZipFile getDosdemattransaction(out string p_OutputType, string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel) {
            return base.Channel.getDosdemattransaction(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel);
        }

        /// <summary>ARBITRAGE SUMMARY </summary>
        public Model.clsZipFile getArbitrageSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection) {
            return base.Channel.getArbitrageSummary(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection);
        }

        public Model.clsZipFile getLastTradeDate(System.DateTime tdTransactiondate) {
            return base.Channel.getLastTradeDate(tdTransactiondate);
        }

        public Model.clsZipFile getDosArbitrageSmry(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType) {
            return base.Channel.getDosArbitrageSmry(out p_OutputType, tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType);
        }

        /// <summary>DETAILS FOR EXCISE REPORT</summary>
        public Model.clsZipFile getDetailsForExcise(string lcOption) {
            return base.Channel.getDetailsForExcise(lcOption);
        }

        public Model.clsZipFile getClientTurnplusbrok(Model.ModTurnoverSC _Turnover) {
            return base.Channel.getClientTurnplusbrok(_Turnover);
        }

        /// <summary>CLIENT WISE TURNOVER REPORT</summary>
        public Model.clsZipFile getTurnovrClient(int tnAngleselection, string tcOrdercriteria, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string lcFilter) {
            return base.Channel.getTurnovrClient(tnAngleselection, tcOrdercriteria, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, lcFilter);
        }

        public System.Collections.Generic.List<Model.clsZipFile> getDosClientTurnplusbrok(out string p_OutputType, Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp) {
            return base.Channel.getDosClientTurnplusbrok(out p_OutputType, _Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
        }

        /// <summary>Actual Settlement Report of Client Fund &amp; Security  </summary>
        public Model.clsZipFile getActualsettlementofclfund(System.DateTime dTransactionDate, System.DateTime dMarketDate) {
            return base.Channel.getActualsettlementofclfund(dTransactionDate, dMarketDate);
        }

        public string SaveUpdateActualsettlementofclFund(Model.ActualSettlementReportParam mdataParam) {
            return base.Channel.SaveUpdateActualsettlementofclFund(mdataParam);
        }

        /// <summary>Get Date for Actual Settlement Report of Client Fund &amp; Security </summary>
        public Model.clsZipFile getDateforFundAndSecurity(System.DateTime dTransactionDate) {
            return base.Channel.getDateforFundAndSecurity(dTransactionDate);
        }

        /// <summary>ACTUAL P&amp;L REPORT</summary>
        public Model.clsZipFile getActualprofitloss(Model.ModTurnoverSC _ActualprofitlossParam, string OptType) {
            return base.Channel.getActualprofitloss(_ActualprofitlossParam, OptType);
        }

        public Model.clsZipFile getDosActualprofitloss(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string tcfilename, int tncopies, int tnFileType, string OptType) {
            return base.Channel.getDosActualprofitloss(out p_OutputType, _ActualprofitlossParam, tcfilename, tncopies, tnFileType, OptType);
        }

        /// <summary>STOCK AGEING REPORT </summary>
        public Model.clsZipFile getStockAgeing(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) {
            return base.Channel.getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }

        public Model.clsZipFile getStockAgeingDosfile(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcodefilter, bool RunDate, bool RunTime, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) {
            return base.Channel.getStockAgeingDosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcodefilter, RunDate, RunTime, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }

        public Model.clsZipFile getStockValuation(int tnAngleselection, System.DateTime tdHoldingupto) {
            return base.Channel.getStockValuation(tnAngleselection, tdHoldingupto);
        }

        public Model.clsZipFile getDosStockValuation(out string p_OutputType, int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput) {
            return base.Channel.getDosStockValuation(out p_OutputType, tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
        }

        /// <summary>BILL SUMMARY REPORT </summary>
        public Model.clsZipFile getBillSummaryDosReport(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName) {
            return base.Channel.getBillSummaryDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
        }

        public Model.clsZipFile getBillsummaryInformation(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType) {
            return base.Channel.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
        }

        public Model.clsZipFile getDematClientLst(int _Angleselection, string _Ordercriteria, string _Mainstring, string _Substring) {
            return base.Channel.getDematClientLst(_Angleselection, _Ordercriteria, _Mainstring, _Substring);
        }

        public Model.clsZipFile getCompanyList(int _Angleselection, string _Substring) {
            return base.Channel.getCompanyList(_Angleselection, _Substring);
        }

        public Model.clsZipFile getScripMaster(string tcMainString, string tcClientorScrip) {
            return base.Channel.getScripMaster(tcMainString, tcClientorScrip);
        }
    }
}
