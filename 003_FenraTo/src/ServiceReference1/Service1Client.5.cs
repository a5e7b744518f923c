namespace FenraTo.ServiceReference1
{
    using System;
    using System.ServiceModel;
    using System.Threading.Tasks;
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        
        /// <summary>
        /// This signature matches MalphodoAsync up to tnCreatedate. After that it takes
        /// tnTransfermodeclearance and tnAgeinginallbucket, where MalphodoAsync takes tnDefSqOff.
        /// Callers that leave out the trailing optionals send empty strings and zeros.
        /// </summary>
        public void getDebtCredtAnalysisAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, string p_Error, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, int tnIncludesetupaccount, int tnAgeingonTransactiondate, string tcBeneficiarydpid, string tcBeneficiarydpcode, string tcColumnHeader = "", string tcClientcode = "", int tnTplus2days = 0, int tnCreatedate = 0, int tnTransfermodeclearance = 0, int tnAgeinginallbucket = 0, object userState = null) {
            // The twelve tnTotaldays values are all int and are not passed in numeric order: 1 to
            // 3 come before tcDbfalias and 4 to 12 come after tcSubstring. An off-by-one shift in
            // this list would not be caught by the compiler.
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RungetDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, p_Error, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, tnIncludesetupaccount, tnAgeingonTransactiondate, tcBeneficiarydpid, tcBeneficiarydpcode, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket, userState));
        }
        
        /// <summary>
        /// The parameter list is the same as getDebtCredtAnalysisAsync except for the last optional
        /// int, tnDefSqOff, which defaults to 0.
        /// </summary>
        public void MalphodoAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, string p_Error, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, int tnIncludesetupaccount, int tnAgeingonTransactiondate, string tcBeneficiarydpid, string tcBeneficiarydpcode, string tcColumnHeader = "", string tcClientcode = "", int tnTplus2days = 0, int tnCreatedate = 0, int tnDefSqOff = 0, object userState = null) {
            // The order must stay in step with RunMalphodo. Adjacent ints and strings here can be
            // swapped without a compile error.
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunMalphodo(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, p_Error, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, tnIncludesetupaccount, tnAgeingonTransactiondate, tcBeneficiarydpid, tcBeneficiarydpcode, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnDefSqOff, userState));
        }
        
        /// <summary>
        /// This call takes no user id, password or data string, unlike most of the other calls in
        /// this class.
        /// </summary>
        public void SebiblocknewpurchaseAsync(string tcFirmfilter, string lcXmlFileName, string OptionName, int tnIgnoreprovider, System.DateTime tdFinancedate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunSebiblocknewpurchase(tcFirmfilter, lcXmlFileName, OptionName, tnIgnoreprovider, tdFinancedate, userState));
        }
        
        /// <summary>
        /// tcOptionType and p_Error are both strings and sit next to each other, so their order
        /// must match RunLD_MarginFundingSave.
        /// </summary>
        public void LD_MarginFundingSaveAsync(System.DateTime tdStartdate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, int tnProductgroup, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunLD_MarginFundingSave(tdStartdate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, lcXmlFileName, tnProductgroup, tcOptionType, p_Error, userState));
        }
        
        /// <summary>
        /// tnOssalesper and tnOssalespercent are separate double parameters and are forwarded
        /// separately. tnHaircut, tnlosspercentage and tnProfitpercentage are passed as double.
        /// </summary>
        public void LD_MarginFundingriskfactorAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, string p_Error, string tcFormulatype, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, System.DateTime tdTransactiondate, int tnIgnoreAdhoc, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, double tnOssalespercent, string tcOption, int tnIgnoreCashVarmargin, object userState = null) {
            // The list has more than fifty positional arguments. Runs of ints such as
            // tnChargeInterest, tnCreditInterest and tnExcludefo, and the date pairs
            // tdIntstartdate/tdIntenddate and tdCashpayindate/tdFopayindate, must keep their
            // order.
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunLD_MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, p_Error, tcFormulatype, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tdTransactiondate, tnIgnoreAdhoc, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnOssalespercent, tcOption, tnIgnoreCashVarmargin, userState));
        }
        
        /// <summary>
        /// This takes a file name plus filter values, with no credentials.
        /// </summary>
        public void LD_MarginFundingriskfactorExportAsync(string FileName, string tcFirmFilter, string tcFormulatype, System.DateTime tdTransactiondate, double tnOssalespercent, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunLD_MarginFundingriskfactorExport(FileName, tcFirmFilter, tcFormulatype, tdTransactiondate, tnOssalespercent, tcOption, userState));
        }
        
        /// <summary>
        /// Here tnOssalesper is declared as int, while the risk-factor and scheduler calls take it
        /// as double. A fractional value has to be converted explicitly before calling this method.
        /// </summary>
        public void LD_MarginFundingBreakupAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, int tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string tcClientcode, string tcBranchcode, string lcXmlFileName, System.DateTime tdSpandate, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, string p_Error, object userState = null) {
            // tcFinancialyear comes before tcDatacriteria here, but the risk-factor call puts it
            // later. Positions are not shared between these methods.
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunLD_MarginFundingBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, tcClientcode, tcBranchcode, lcXmlFileName, tdSpandate, tnTransfermodeclearance, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, p_Error, userState));
        }
        
        /// <summary>
        /// The scheduler call repeats many of the risk-factor parameters, but tnAmount and
        /// tnHaircut are int here and tnOssalesper is double. P_Error is capitalised, unlike
        /// p_Error elsewhere.
        /// </summary>
        public void LD_AutoSchedulerAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientmasterfilter, int tnIgnoreExtra, string tcDatastring, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnAmount, string tcDbfalias, int tnEntiredate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, int tnSebiturnover, int tnAdjustrefund, string cLDParam1, string cLDParam2, string tcRkDataString, System.DateTime tdAsOnDate, string tcExchange, bool tbTradeOnsameTerm, string tcLocalOutPutDirectory, string tcCalledFrom, string tcRkBranchCode, string tcComputerName, string tcQuerySelection, bool tbTurnOnStrkPrice, bool tbEntireExchange, string tcScripCode, string tcSegmentType, string tcExpiryDate, string tcStrikePrice, string tcOptionType, string tcUserid, string tcUserpass, string tcFinancialyear, string tcOptionName, string tcOperationType, string tcFilePath, int tnCommodity, string tcStockOutputFilename, string tcPositionfile, int tnProductcontrol, int tnEntirecompanies, System.DateTime tdPoadate, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, int tnListboxitem, string tcSelectedFirmnumber, bool tlIgnoreprodr, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, int tnDealermaster, int tnDealerFrontendcode, string tcVersioncontrol, int tnRegionsorting, int tnEntirestock, int tnTodelbenefit, int tnHaircut, int tnProductwise, int tnchkPoa, string tcExchOperation, string tcBooktype, string tcGroupcode, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, int tnBalancemargin, int tnProductgroup, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, string P_Error, object userState = null) {
            // With over a hundred positional arguments, any reordering of this call or of
            // RunLD_AutoScheduler must be done on both together.
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunLD_AutoScheduler(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientmasterfilter, tnIgnoreExtra, tcDatastring, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnAmount, tcDbfalias, tnEntiredate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tnSebiturnover, tnAdjustrefund, cLDParam1, cLDParam2, tcRkDataString, tdAsOnDate, tcExchange, tbTradeOnsameTerm, tcLocalOutPutDirectory, tcCalledFrom, tcRkBranchCode, tcComputerName, tcQuerySelection, tbTurnOnStrkPrice, tbEntireExchange, tcScripCode, tcSegmentType, tcExpiryDate, tcStrikePrice, tcOptionType, tcUserid, tcUserpass, tcFinancialyear, tcOptionName, tcOperationType, tcFilePath, tnCommodity, tcStockOutputFilename, tcPositionfile, tnProductcontrol, tnEntirecompanies, tdPoadate, tlMarginacrosscompanies, tlPoastockacrosscompanies, tnListboxitem, tcSelectedFirmnumber, tlIgnoreprodr, tcExportdatafor, tnIgnoresales, tnVarmargin, tnDealermaster, tnDealerFrontendcode, tcVersioncontrol, tnRegionsorting, tnEntirestock, tnTodelbenefit, tnHaircut, tnProductwise, tnchkPoa, tcExchOperation, tcBooktype, tcGroupcode, tnlosspercentage, tnProfitpercentage, tnExcludevb, tdCashpayindate, tdFopayindate, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tnBalancemargin, tnProductgroup, tdSpandate, tnIgnorePoabenefitflag, P_Error, userState));
        }
        
        /// <summary>
        /// p_tdTransactiondate is a DateTime struct, so it is copied into the closure.
        /// </summary>
        public void GetCorrectDateAsync(System.DateTime p_tdTransactiondate, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunGetCorrectDate(p_tdTransactiondate, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, userState));
        }
        
        /// <summary>
        /// p_Str and p_Error are both strings and sit on either side of the credential strings.
        /// Their positions are what tell them apart.
        /// </summary>
        public void LD_DebtCrdtSaveAsync(string p_Str, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RunLD_DebtCrdtSave(p_Str, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, p_Error, userState));
        }
    }
}
