/*
 * Exposes a group of synchronous service operations on this partial WCF client, each handing its
 * arguments to ClientBase's Channel proxy and returning the channel's result directly. No method
 * here validates, converts, caches or retries anything, so what callers get back is exactly what
 * the remote operation produced. Errors reach the caller in two ways: through ref or out string
 * parameters that the service writes back, and as exceptions thrown by the channel call, which
 * propagate unhandled. The completion events at the end have EventArgs types named after
 * operations that no method shown here calls. The calls share no state beyond the channel itself.
 */
namespace FenraTo.ServiceReference1 {
    using System;

    /// <remarks/>
    public partial class Service1Client : System.ServiceModel.ClientBase<Service1>, Service1 {
        /// <remarks/>
        public Model.clsZipFile LD_MarginFundingBreakup(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, int tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string tcClientcode, string tcBranchcode, string lcXmlFileName, System.DateTime tdSpandate, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, ref string p_Error) {
            // The arguments are forwarded in exactly the contract's order. Many neighbouring
            // parameters share a type (int, string, DateTime), so swapping two of them still
            // compiles but silently sends the wrong values. Because p_Error is passed by ref,
            // whatever the service puts there overwrites the caller's variable once the call
            // returns. Note that tnHaircut is a double here, while LD_AutoScheduler takes it as an
            // int.
            return base.Channel.LD_MarginFundingBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, tcClientcode, tcBranchcode, lcXmlFileName, tdSpandate, tnTransfermodeclearance, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, ref p_Error);
        }
        
        /// <remarks/>
        public Model.clsZipFile LD_AutoScheduler(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientmasterfilter, int tnIgnoreExtra, string tcDatastring, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnAmount, string tcDbfalias, int tnEntiredate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, int tnSebiturnover, int tnAdjustrefund, string cLdParam1, string cLdParam2, string tcRkDataString, System.DateTime tdAsOnDate, string tcExchange, bool tbTradeOnsameTerm, string tcLocalOutPutDirectory, string tcCalledFrom, string tcRkBranchCode, string tcComputerName, string tcQuerySelection, bool tbTurnOnStrkPrice, bool tbEntireExchange, string tcScripCode, string tcSegmentType, string tcExpiryDate, string tcStrikePrice, string tcOptionType, string tcUserid, string tcUserpass, string tcFinancialyear, string tcOptionName, string tcOperationType, string tcFilePath, int tnCommodity, string tcStockOutputFilename, string tcPositionfile, int tnProductcontrol, int tnEntirecompanies, System.DateTime tdPoadate, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, int tnListboxitem, string tcSelectedFirmnumber, bool tlIgnoreprodr, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, int tnDealermaster, int tnDealerFrontendcode, string tcVersioncontrol, int tnRegionsorting, int tnEntirestock, int tnTodelbenefit, int tnHaircut, int tnProductwise, int tnchkPoa, string tcExchOperation, string tcBooktype, string tcGroupcode, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, int tnBalancemargin, int tnProductgroup, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, ref string P_Error) {
            // This is a pure pass-through of over a hundred arguments. Several of them overlap
            // with LD_MarginFundingBreakup but with different types. For example, tnOssalesper is
            // a double here but an int there, and tnHaircut is an int here but a double there.
            // Code copied between the two calls may therefore need casts, and a haircut of 0.5
            // passed here would be truncated to 0 by the explicit cast the compiler demands. The
            // error string is named P_Error here and behaves the same as the other ref error
            // parameters.
            return base.Channel.LD_AutoScheduler(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientmasterfilter, tnIgnoreExtra, tcDatastring, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnAmount, tcDbfalias, tnEntiredate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tnSebiturnover, tnAdjustrefund, cLdParam1, cLdParam2, tcRkDataString, tdAsOnDate, tcExchange, tbTradeOnsameTerm, tcLocalOutPutDirectory, tcCalledFrom, tcRkBranchCode, tcComputerName, tcQuerySelection, tbTurnOnStrkPrice, tbEntireExchange, tcScripCode, tcSegmentType, tcExpiryDate, tcStrikePrice, tcOptionType, tcUserid, tcUserpass, tcFinancialyear, tcOptionName, tcOperationType, tcFilePath, tnCommodity, tcStockOutputFilename, tcPositionfile, tnProductcontrol, tnEntirecompanies, tdPoadate, tlMarginacrosscompanies, tlPoastockacrosscompanies, tnListboxitem, tcSelectedFirmnumber, tlIgnoreprodr, tcExportdatafor, tnIgnoresales, tnVarmargin, tnDealermaster, tnDealerFrontendcode, tcVersioncontrol, tnRegionsorting, tnEntirestock, tnTodelbenefit, tnHaircut, tnProductwise, tnchkPoa, tcExchOperation, tcBooktype, tcGroupcode, tnlosspercentage, tnProfitpercentage, tnExcludevb, tdCashpayindate, tdFopayindate, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tnBalancemargin, tnProductgroup, tdSpandate, tnIgnorePoabenefitflag, ref P_Error);
        }
        
        /// <remarks/>
        public System.DateTime GetCorrectDate(System.DateTime p_tdTransactiondate, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear) {
            // The DateTime returned comes entirely from the service, and no local adjustment is
            // applied to it. The user id and password travel as ordinary operation arguments on
            // this call, as they do on most methods in this class.
            return base.Channel.GetCorrectDate(p_tdTransactiondate, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear);
        }
        
        /// <remarks/>
        public string LD_DebtCrdtSave(string p_Str, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, ref string p_Error) {
            // p_Str is sent exactly as the caller built it. The returned string and p_Error are
            // separate outputs, so a caller that reads only the return value will miss any message
            // the service places in p_Error.
            return base.Channel.LD_DebtCrdtSave(p_Str, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, ref p_Error);
        }
        
        /// <remarks/>
        public Model.clsZipFile getSettlementmaster(int tnDatasessionid, int tnAngleselection, string tcDatacriteria, string p_UserName, string p_Password, string tcDatastring, string tcFirmnumber, string tcFinancialyear, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, ref string p_Error) {
            // The parameter order here differs from the other methods. p_UserName and p_Password
            // come before tcDatastring, whereas elsewhere tcDatastring precedes tcUserid and
            // tcUserpass. An argument list copied from another call must be reordered, because all
            // five are strings and a mistake would not cause a compile error.
            return base.Channel.getSettlementmaster(tnDatasessionid, tnAngleselection, tcDatacriteria, p_UserName, p_Password, tcDatastring, tcFirmnumber, tcFinancialyear, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, ref p_Error);
        }
        
        /// <remarks/>
        public Model.clsZipFile getsetupparameters(int tnDatasessionid, int tnAngleselection, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error) {
            // This follows the same credential-before-datastring order as getSettlementmaster, and
            // p_Error is again written back by ref. The returned clsZipFile object is handed to
            // the caller exactly as the channel returns it.
            return base.Channel.getsetupparameters(tnDatasessionid, tnAngleselection, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
        }
        
        /// <remarks/>
        public System.Collections.Generic.List<string> LD_SetJob_Coll(System.Collections.Generic.List<string> tcJobName, System.Collections.Generic.List<string> tcJobUrl, System.Collections.Generic.List<string> tcStartDate, System.Collections.Generic.List<string> tcHour, System.Collections.Generic.List<string> tcMinuts, System.Collections.Generic.List<string> tcUserid, System.Collections.Generic.List<string> tcUserpass, System.Collections.Generic.List<string> tcDatastring, System.Collections.Generic.List<string> Freq) {
            // This is the list form of LD_SetJob: each of the nine lists is handed whole to the
            // channel. Nothing here checks that the lists are non-null or of equal length before
            // sending them. How the service matches entries across the lists cannot be seen from
            // this code. The result is the list the service returns.
            return base.Channel.LD_SetJob_Coll(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
        }
        
        /// <remarks/>
        public string LD_SetJob(string tcJobName, string tcJobUrl, string tcStartDate, string tcHour, string tcMinuts, string tcUserid, string tcUserpass, string tcDatastring, string Freq) {
            // Every value is a string, including the start date, hour, minute and frequency.
            // Formatting them is therefore entirely up to the caller, since no parsing or range
            // check happens before the service receives them.
            return base.Channel.LD_SetJob(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
        }
        
        /// <remarks/>
        public string GetDate(out string FOPayindate, System.DateTime tdTransactiondate) {
            // Unlike the other methods, the extra output is an out parameter that comes first in
            // the signature. FOPayindate is assigned only when the channel call returns normally.
            // If the call throws, the caller never gets a value in that variable.
            return base.Channel.GetDate(out FOPayindate, tdTransactiondate);
        }
        
        /// <remarks/>
        public event System.EventHandler<getFirmRightsCompletedEventArgs> getFirmRightsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_KYCDatatableCompletedEventArgs> LD_KYCDatatableCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_DatatableCompletedEventArgs> LD_DatatableCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_DataSetCompletedEventArgs> LD_DataSetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_GetbrokerageOnlineOfflineCompletedEventArgs> LD_GetbrokerageOnlineOfflineCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_GetServicetaxPayableCompletedEventArgs> LD_GetServicetaxPayableCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_GetNrifileExportCompletedEventArgs> LD_GetNrifileExportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_DalvezoInterfaceCompletedEventArgs> LD_DalvezoInterfaceCompleted;
        
        /// <remarks/>
        public event System.EventHandler<DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted;
        
        /// <remarks/>
        public event System.EventHandler<RestoreLayoutCompletedEventArgs> RestoreLayoutCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_GetNorkomMastCompletedEventArgs> LD_GetNorkomMastCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_NorkomExportCompletedEventArgs> LD_NorkomExportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AccruedrealizedCompletedEventArgs> AccruedrealizedCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_PSGLInterfaceCompletedEventArgs> LD_PSGLInterfaceCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_AutoPSGLInterfaceCompletedEventArgs> LD_AutoPSGLInterfaceCompleted;
    }
}
