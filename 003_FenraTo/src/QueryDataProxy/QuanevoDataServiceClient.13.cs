namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Declared here with the other completion events, so subscribers can attach to one client
        /// instance for role-detail results.
        /// </summary>
        public event System.EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted;
        
        /// <summary>
        /// Fires for the general probable-break check. It is kept apart from the exchange-level
        /// variant, so a handler sees only one kind of result.
        /// </summary>
        public event System.EventHandler<getProbableBreakCompletedEventArgs> getProbableBreakCompleted;
        
        /// <summary>
        /// Exchange-level counterpart of getProbableBreakCompleted. Its event-args type is
        /// separate, so the two cannot share a handler signature.
        /// </summary>
        public event System.EventHandler<getExchProbableBreakCompletedEventArgs> getExchProbableBreakCompleted;
        
        /// <summary>
        /// Starts the stock reconciliation on a thread-pool task and returns at once. The task is
        /// not returned and userState is not forwarded, so the caller gets no handle to await or to
        /// match with a result.
        /// </summary>
        public void StockrecoAsync(System.DateTime tdPayindate, int tnAngleselection, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate, object userState = null) {
            // The delegate captures the parameters by closure. DateTime and int are value types,
            // so the values sent are the ones current at the moment of this call.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // Channel belongs to the ClientBase instance. Several of these methods can run
                    // at once on pool threads and all use this same channel.
                    this.Channel.Stockreco(tdPayindate, tnAngleselection, tdAuctionPayindate, tdCloseoutdate);
                }
                catch (System.Exception e) {
                    // The rethrow keeps the original stack trace, but it lands in the unobserved
                    // task rather than reaching the caller of StockrecoAsync.
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Same server reconciliation narrowed by client, branch and scrip codes. The three codes
        /// sit between tnAngleselection and the auction date, in the same position on the channel
        /// call.
        /// </summary>
        public void StockrecoBreakupAsync(System.DateTime tdPayindate, int tnAngleselection, string tcClientcode, string tcBranchcode, string tcScripcode, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.StockrecoBreakup(tdPayindate, tnAngleselection, tcClientcode, tcBranchcode, tcScripcode, tdAuctionPayindate, tdCloseoutdate);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// The arguments go to the channel positionally. Any added, removed or reordered parameter
        /// must change both this signature and the call below in the same way, or values shift
        /// silently into neighbouring slots of matching type.
        /// </summary>
        public void RelRiskFactAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, string p_Opt, int tnDelayedpaycharges, int tnDpCharges, System.DateTime tdDpStartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnExcludepoa, string tcFinancialYear, int tnLoginFirm, int tnSpanchargecode, int tnFuturereceipt, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnIgnorePoabenefitflag, int tnage, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // Many adjacent parameters share int, double or DateTime types, so a wrong
                    // order still compiles. Check it against the QuanevoDataService contract rather
                    // than relying on the compiler.
                    this.Channel.RelRiskFact(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, p_Opt, tnDelayedpaycharges, tnDpCharges, tdDpStartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnExcludepoa, tcFinancialYear, tnLoginFirm, tnSpanchargecode, tnFuturereceipt, tdSpandate, tnIgnorecusaaccount, tnIgnorePoabenefitflag, tnage, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// The breakup variant does not take the same list as RelRiskFactAsync. It adds
        /// tcClientcode and tcBranchcode after tnProductgroup, moves tdCommoditydate earlier, uses
        /// tnAboveage in place of tnage, and leaves out the DP, pool and SEBI MTF options. Keep the
        /// two in step only where the shown lists match.
        /// </summary>
        public void RelRiskFactBreakupAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, string tcClientcode, string tcBranchcode, System.DateTime tdCommoditydate, string tcComFirmnumber, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, int tnIgnoreFundedstocks, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.RelRiskFactBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tcClientcode, tcBranchcode, tdCommoditydate, tcComFirmnumber, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdSpandate, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, tnIgnoreFundedstocks);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// OptionName defaults to an empty string. A caller that omits it still sends a non-null
        /// value to the service.
        /// </summary>
        public void GetExchangeDetailsAsync(System.DateTime tdTransactiondate, string OptionName = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.GetExchangeDetails(tdTransactiondate, OptionName);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Takes the same arguments as GetExchangeDetailsAsync, including the empty-string default,
        /// but calls a different operation.
        /// </summary>
        public void getFormAssignSettingAsync(System.DateTime tdTransactiondate, string OptionName = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getFormAssignSetting(tdTransactiondate, OptionName);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Unlike the two methods above, OptionName has no default here, so every caller must pass
        /// it explicitly.
        /// </summary>
        public void GetDatesAsync(System.DateTime tdTransactiondate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.GetDates(tdTransactiondate, OptionName);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Only the file name travels to the service; the file is produced on the server side, not
        /// on the client.
        /// </summary>
        public void SaveStockLimitFileAsync(string tcFirmnumber, string tcFilename, System.DateTime tdStartdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.SaveStockLimitFile(tcFirmnumber, tcFilename, tdStartdate);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// The user id, password and XML file name go to the server as plain string arguments,
        /// together with the calculation flags.
        /// </summary>
        public void MarginFundingriskfactorAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, int tnIgnoreAdhoc, string p_Error, bool tlCallingfromDashBoard, string tcClientcode, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreCashVarmargin, int tnExcludeSebimtfledgerbalance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // Order matches the contract positionally. p_Error is passed by value, so
                    // nothing the service writes to it comes back through this method.
                    this.Channel.MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tnIgnoreAdhoc, p_Error, tlCallingfromDashBoard, tcClientcode, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreCashVarmargin, tnExcludeSebimtfledgerbalance);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Runs without arguments. The server decides what to fill.
        /// </summary>
        public void FillDelayedExchChgAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.FillDelayedExchChg();
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        public void CreateCriteriaAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.CreateCriteria();
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Parameterless operation forwarded as is.
        /// </summary>
        public void DoWorkAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.DoWork();
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        public void getBrokergeDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getBrokergeDetails();
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Each tnEntire* flag comes paired with the filter string that follows it: exchange with
        /// tcExchangecode, book type with tcBooktypecode, zone, region, branch and product
        /// likewise. Keep each pair adjacent when editing.
        /// </summary>
        public void getBrokerageAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Shares its leading parameters with getBrokerageAsync up to tcBranchfilter. After that it
        /// takes both lcProductFilter and the tnEntireproduct/tcProductfilter pair, plus print
        /// settings: the file name, number of copies, company name and date/time flags.
        /// </summary>
        public void getDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, string lcProductFilter, string ctxtFileName, int tnCopies, string gcTelnoFen, string lcReportOutput, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportSelect, int tnEntireproduct, string tcProductfilter, string OptionType, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // gcSetupDate and gcSetupTime are bool despite their prefix, and are passed
                    // unchanged.
                    this.Channel.getDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, lcProductFilter, ctxtFileName, tnCopies, gcTelnoFen, lcReportOutput, gcSetupDate, gcSetupTime, lcReportNo, lcReportSelect, tnEntireproduct, tcProductfilter, OptionType, tcStartclientname, tcEndclientname);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Zone, region and branch use the same flag-plus-filter pairing as the brokerage reports.
        /// </summary>
        public void getNbfcExpoAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getNbfcExpo(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        public void getNbfcDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getNbfcDetails();
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// Same leading arguments as getNbfcExpoAsync, followed by print-file settings in the same
        /// style as getDosFileAsync.
        /// </summary>
        public void getDosNbfcFileAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, string p_XmlFileName, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDosNbfcFile(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring, p_XmlFileName, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
        
        /// <summary>
        /// lcFilter is passed through unchanged. Building and validating the filter is left to the
        /// caller and the service.
        /// </summary>
        public void getClientlisttableAsync(int tnAngleselection, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getClientlisttable(tnAngleselection, lcFilter);
                }
                catch (System.Exception e) {
                    throw;
                }
            });
        }
    }
}
