namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        
        /// <summary>
        /// The parameter order here differs from getDosFileAsync: the data session id comes first,
        /// and the branch filter follows the region filter. The values are passed on positionally,
        /// so any reordering must match the service contract exactly.
        /// </summary>
        public void getMultiTrialDosFileAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, string PreFinancialYear, object userState=null) {
            // The contract method's result is not awaited or stored. Only the act of sending
            // happens in the background task.
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().getMultiTrialDosFileAsync(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, PreFinancialYear, userState));
        }
        
        /// <summary>
        /// This carries a separate tdLastdate and a holiday flag on top of the start and end dates.
        /// All three dates go to the service unchanged, with no ordering check made here.
        /// </summary>
        public void getCurForthDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, string StatusOrder, int tnIncludeholidays, string PreFinancialYear, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().getCurForthDosFileAsync(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, StatusOrder, tnIncludeholidays, PreFinancialYear, userState));
        }
        
        /// <summary>
        /// tlPrintatho comes after userState in this signature, so a caller who wants to set it
        /// must pass userState, or null, first or use a named argument.
        /// </summary>
        public void getClientBillListAsync(int _Angleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, object userState=null, bool tlPrintatho=false) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().getClientBillListAsync(_Angleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, userState, tlPrintatho));
        }
        
        /// <summary>
        /// CclpostingCheck is optional and comes before userState. A positional fifth-from-last
        /// argument therefore binds to it, not to userState.
        /// </summary>
        public void GetClientBillAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, int tnProductcode, bool CclpostingCheck=false, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().GetClientBillAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, tnProductcode, CclpostingCheck, userState));
        }
        
        /// <summary>
        /// The three lists and the criteria object are reference types captured by the lambda. If
        /// the caller changes them after this method returns, and before the task sends them, the
        /// changed contents may be what the service receives.
        /// </summary>
        public void getClientBillDosPrintAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcBillFilter, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, System.Collections.Generic.List<Model.NotionalProfitLossDerEntity> _listGetClientBillDerEntity, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, System.Collections.Generic.List<Model.GetClientBill> _listGetClientBill, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnEntireAccounts, int tnIgnoreConfirm, string OptionType, int tnProductcode, object userState=null, bool tlPrintatho=false) {
            // Argument order must follow the contract positionally. Several adjacent parameters
            // share a type, such as the four settlement filter strings, so a swap would still
            // compile.
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().getClientBillDosPrintAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcBillFilter, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, _listGetClientBillDerEntity, objClientBillFilterCriteria, _listGetClientBill, tnEntireDates, tdStartDate, tdEndDate, tnEntireAccounts, tnIgnoreConfirm, OptionType, tnProductcode, userState, tlPrintatho));
        }
        
        public void getFinanceBillDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string lcReportNo, string lcReportType, string ctxtFilename, int tnCopies, bool gcSetupDate, bool gcSetupTime, string OptType, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().getFinanceBillDosFileAsync(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, lcReportNo, lcReportType, ctxtFilename, tnCopies, gcSetupDate, gcSetupTime, OptType, userState));
        }
        
        /// <summary>
        /// This and MarginexcircallAsync take nearly the same arguments. Only this one carries
        /// reportTypeName, placed between tnCustomreport and tnPrintonlybounced, so the two calls
        /// cannot be swapped by simple renaming.
        /// </summary>
        public void GetDataMarginexcircallPDFAsync(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().GetDataMarginexcircallPDFAsync(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber, userState));
        }
        
        public void MarginexcircallAsync(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().MarginexcircallAsync(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber, userState));
        }
        
        /// <summary>
        /// Only the transaction date and userState are sent. Any reply, such as the email details,
        /// is not returned to the caller of this method.
        /// </summary>
        public void GetMarginEmailDetailsAsync(System.DateTime tdTransDate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().GetMarginEmailDetailsAsync(tdTransDate, userState));
        }
        
        /// <summary>
        /// tcFilepath is passed to the remote service as given. It is not resolved or checked on
        /// this side.
        /// </summary>
        public void MargincsvexportAsync(int tnDatasessionid, string tcBackend, System.DateTime tdEnddate, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, System.DateTime tdMarketdate, System.DateTime tdVardate, string tcFilepath, int tnScripvarmargin, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.ChannelFactory.CreateChannel().MargincsvexportAsync(tnDatasessionid, tcBackend, tdEnddate, tdTodaydate, tdBentopooldate, tdMarketdate, tdVardate, tcFilepath, tnScripvarmargin, userState));
        }
    }
}
