namespace FenraTo.MISReportProxy {
    using System;
    using System.Threading.Tasks;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Each method here returns as soon as the request is queued on the thread pool through
        /// Task.Factory.StartNew, before the service call has started. The Task is held only in a
        /// local, so callers cannot wait on it, read its result or see its exceptions through this
        /// method. Two calls made one after the other may reach the service in either order.
        /// </summary>
        public void getThirdPartychequedetailsAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal, object userState = null) {
            // The lambda captures the method's parameters, so the values used are the ones passed
            // in this call. DateTime and int values cannot be changed afterwards by the caller.
            var t = Task.Factory.StartNew(()=>getThirdPartychequedetails(ldStartDate, ldEndDate, lnReversal));
            return;
        }
        
        /// <summary>
        /// The tldormant flag is a bool, while the other switches are passed as int values. Callers
        /// must keep to each parameter's own type when building these requests.
        /// </summary>
        public void getDormantaccountdetailsAsync(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, bool tldormant, object userState = null) {
            var t = Task.Factory.StartNew(() => getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, tldormant));
            return;
        }
        
        public void getCriteriaDetailsAsync(object userState = null) {
            var t = Task.Factory.StartNew(() => getCriteriaDetails());
            return;
        }
        
        public void getClientLevelnonusageAsync(int lnEntireBranch, string lcBranchFilter, int lnEntireZone, string lcZoneFilter, int lnEntireRegion, string lcRegionFilter, object userState = null) {
            var t = Task.Factory.StartNew(() => getClientLevelnonusage(lnEntireBranch, lcBranchFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter));
            return;
        }

        /// <summary>
        /// This call takes fourteen values, and their order must match the Clientpiecomparision
        /// signature exactly. Several neighbouring parameters share a type (int, string, DateTime),
        /// so swapping two of them still compiles but sends different filters to the service.
        /// </summary>
        public void ClientpiecomparisionAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlypremium, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdStartSettledate, System.DateTime tdEndSettledate, string Option, int tnTopclients, string tcClientfile, object userState = null) {
            var t = Task.Factory.StartNew(() => Clientpiecomparision(tdStartdate, tdEnddate, tnOnlypremium, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdStartSettledate, tdEndSettledate, Option, tnTopclients, tcClientfile));
            return;
        }

        public void getAllCriDetailsAsync(object userState = null) {
            var t = Task.Factory.StartNew(() => getAllCriDetails());
            return;
        }

        public void getProdForBookTypeAsync(object userState = null) {
            var t = Task.Factory.StartNew(() => getProdForBookType());
            return;
        }

        public void getExchForBooktypeAsync(object userState = null) {
            var t = Task.Factory.StartNew(() => getExchForBooktype());
            return;
        }

        /// <summary>
        /// tcMainstring and tcSubstring are adjacent strings, and tnEntireproduct, tnProductcode
        /// and tnOptTurn are adjacent ints. Swapping arguments within either group is not caught by
        /// the compiler.
        /// </summary>
        public void getBooktypeTurnAsync(string tcExchBooktypeFilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmfilter, int tnEntireproduct, int tnProductcode, int tnOptTurn, string tcMainstring, string tcSubstring, object userState = null) {
            var t = Task.Factory.StartNew(() => getBooktypeTurn(tcExchBooktypeFilter, tnEntiredate, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmfilter, tnEntireproduct, tnProductcode, tnOptTurn, tcMainstring, tcSubstring));
            return;
        }

        public void getBranchCodeDetailsAsync(object userState = null) {
            var t = Task.Factory.StartNew(() => getBranchCodeDetails());
            return;
        }

        public void GetNonTradeDaysAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, int lnEntirebranch, string lcBranchcode, System.DateTime ldTodaydate, int tnAcrosssegment, object userState = null) {
            var t = Task.Factory.StartNew(() => GetNonTradeDays(lnEntiredate, ldStartdate, ldEnddate, lnEntirebranch, lcBranchcode, ldTodaydate, tnAcrosssegment));
            return;
        }

        public void GetClientOpeningDateAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcStatus, object userState = null) {
            var t = Task.Factory.StartNew(() => GetClientOpeningDate(ldStartDate, ldEndDate, lcStatus));
            return;
        }

        public void GetFranchiseeTurnoverAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string lcExchangefilter, int lnIncludePrevYear, object userState = null) {
            var t = Task.Factory.StartNew(() => GetFranchiseeTurnover(lnEntiredate, ldStartdate, ldEnddate, lcExchangefilter, lnIncludePrevYear));
            return;
        }

        public void GetNavDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, int tnOnlyTdaybalance, string OptionName, object userState = null) {
            var t = Task.Factory.StartNew(() => GetNavDetails(tdStartDate, tdEndDate, tnOnlyTdaybalance, OptionName));
            return;
        }

        /// <summary>
        /// The lambda captures the list reference, not a copy of its contents. If the caller adds
        /// or removes items after this returns, InsertNavDetails may still be reading the list on
        /// another thread. Callers must leave lstNav unchanged once it has been passed in.
        /// </summary>
        public void InsertNavDetailsAsync(System.Collections.Generic.List<Model.NAVRateUpdateSC> lstNav, object userState = null) {
            var t = Task.Factory.StartNew(() => InsertNavDetails(lstNav));
            return;
        }

        /// <summary>
        /// tnOrderamount is a double, so amounts are sent as binary floating-point values, not
        /// decimals.
        /// </summary>
        public void GetBusinessDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOrderamount, object userState = null) {
            var t = Task.Factory.StartNew(() => GetBusinessDetails(tdStartdate, tdEnddate, tnOrderamount));
            return;
        }

        /// <summary>
        /// This request carries twenty-two values, including five DateTime and three double
        /// parameters. tcTplus2Date is a DateTime despite its "tc" prefix. The argument order must
        /// stay identical to GetPldgeUnPledgeDetails.
        /// </summary>
        public void GetPldgeUnPledgeDetailsAsync(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate, object userState = null) {
            var t = Task.Factory.StartNew(() => GetPldgeUnPledgeDetails(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate));
            return;
        }

        /// <summary>
        /// SaveData takes the same values as GetPldgeUnPledgeDetails plus tnBrFund and
        /// tnStockValue, which sit between tnUptoLedBal and tnfutureflag. Any change to the shared
        /// parameters has to be made in both methods, in matching positions.
        /// </summary>
        public void SaveDataAsync(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, double tnBrFund, double tnStockValue, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate, object userState = null) {
            var t = Task.Factory.StartNew(() => SaveData(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnBrFund, tnStockValue, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate));
            return;
        }

        public void getClientDetailsAsync(System.DateTime FromDate, System.DateTime ToDate, string OptionName, object userState = null) {
            var t = Task.Factory.StartNew(()=>getClientDetails(FromDate, ToDate, OptionName));
            return;
        }
        
        /// <summary>
        /// param is a reference type, and the lambda holds the same object. Changing its fields
        /// after this call can change what is sent, depending on when the background task reads it.
        /// </summary>
        public void getAuditClBrokAsync(Model.AuditClBrokerageparam param, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditClBrok(param));
            return;
        }
        
        public void getusernameAsync(object userState = null) {
            var t = Task.Factory.StartNew(() => getusername());
            return;
        }
        
        /// <summary>
        /// The same rule applies here: the param object must stay unchanged until the background
        /// request has used it.
        /// </summary>
        public void getTransBillDataCheckDetailsAsync(Model.modTrnasBillDataCheckparam param, object userState = null) {
            var t = Task.Factory.StartNew(() => getTransBillDataCheckDetails(param));
            return;
        }
        
        /// <summary>
        /// mClientBrokerageParam is captured by reference, as with the other parameter objects in
        /// this class.
        /// </summary>
        public void getclientbrokslabdtlAsync(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam, object userState = null) {
            var t = Task.Factory.StartNew(() => getclientbrokslabdtl(mClientBrokerageParam));
            return;
        }
        
        public void getAuditOffOrderEntryAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditOffOrderEntry(tdAuditstartdate, tdAuditenddate, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        public void getAuditClientMasterAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditClientMaster(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        public void getAuditClientDtlsAsync(int tnAngleselection, string tcFilter, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditClientDtls(tnAngleselection, tcFilter));
            return;
        }
        
        public void getAuditSegActiveDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditSegActiveDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        public void getAuditPhyCertificateAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditPhyCertificate(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        public void getAuditFirmBehaviourAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountcode, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditFirmBehaviour(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountcode));
            return;
        }
        
        public void getAuditFrontEndLimitAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t = Task.Factory.StartNew(() => getAuditFrontEndLimit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        /// <summary>
        /// tcVoucherFrom and tcVoucherTo bound a voucher range and are passed in from-then-to
        /// order. Reversing them at the call site is not caught here.
        /// </summary>
        public void getAuditJournalAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcOperatorCode, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, int tnVoucherDate, int tnSortingFilter, string tcOperation, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditJournal(tdAuditstartdate, tdAuditenddate, tnOperator, tcOperatorCode, tnVoucher, tcVoucherFrom, tcVoucherTo, tnVoucherDate, tnSortingFilter, tcOperation));
            return;
        }
        
        public void getAuditClientDpAccountsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditClientDpAccounts(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        /// <summary>
        /// This method has a different parameter order from getAuditCashBank's neighbours.
        /// tnOperator comes before tcAccountFilter, and tnAcctorOperator comes after
        /// tnIgnoreacctopname. Callers copying arguments from other audit methods must reorder
        /// them.
        /// </summary>
        public void getAuditCashBankAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, string tcOperation, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditCashBank(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tnVoucher, tcVoucherFrom, tcVoucherTo, tcOperation));
            return;
        }
        
        public void getAntiMoneyLaunderingAsync(System.DateTime tdTransactionDate, object userState = null) {
            var t= Task.Factory.StartNew(() => getAntiMoneyLaundering(tdTransactionDate));
            return;
        }
        
        public void getAuditUserModificationAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditUserModification(tdAuditstartdate, tdAuditenddate));
            return;
        }
        
        public void getAuditUserLogonAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcOperator, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditUserLogon(tdAuditstartdate, tdAuditenddate, tcOperator));
            return;
        }
        
        /// <summary>
        /// tcExchangefilter, tcBooktypefilter, tcSettlementfilter and tcOperation are four adjacent
        /// strings. Their order is checked only by position.
        /// </summary>
        public void getAuditDematAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, string tcExchangefilter, string tcBooktypefilter, string tcSettlementfilter, string tcOperation, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditDemat(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tcExchangefilter, tcBooktypefilter, tcSettlementfilter, tcOperation));
            return;
        }
        
        /// <summary>
        /// tnEntrireDate is a float here, while BusinessVolumeAsync and DosBusinessVolumeAsync take
        /// an int of the same name. An int passed in converts implicitly to float, but the float
        /// cannot be passed back where an int is expected without a cast.
        /// </summary>
        public void getInstitutionalMarketDifferenceAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, float tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            var t = Task.Factory.StartNew(() => getInstitutionalMarketDifference(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tnEntrireDate, tdStartdate, tdEnddate));
            return;
        }
        
        public void BusinessVolumeAsync(string tcExchangeString, string tcProductString, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            var t= Task.Factory.StartNew(() => BusinessVolume(tcExchangeString, tcProductString, tnEntrireDate, tdStartdate, tdEnddate));
            return;
        }
        
        /// <summary>
        /// This call takes thirteen values. tcProductCode, tcProdDesc and tcExchangecode are
        /// adjacent strings, and so are tcfilename, OptionType and tcReportOutput. Each group is
        /// matched only by position.
        /// </summary>
        public void DosBusinessVolumeAsync(int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            var t= Task.Factory.StartNew(() => DosBusinessVolume(tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput));
            return;
        }
        
        public void getAuditCollateralDetailsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, int tnCollType, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditCollateralDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, tnCollType));
            return;
        }
        
        /// <summary>
        /// The parameters follow the same order as getAuditDematAsync, with different names. Keep
        /// the two in step if either one changes.
        /// </summary>
        public void getAuditTransactionChangesAsync(System.DateTime vAuditStartDate, System.DateTime vAuditEndDate, int vOperator, string vAccountFilter, int vIgnoreAcctOpnName, int vAcctorOperator, string vExchangeFilter, string vBookTypeFilter, string vSettlementFilter, string vOperation, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditTransactionChanges(vAuditStartDate, vAuditEndDate, vOperator, vAccountFilter, vIgnoreAcctOpnName, vAcctorOperator, vExchangeFilter, vBookTypeFilter, vSettlementFilter, vOperation));
            return;
        }
        
        public void getAuditFatcaDetailsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditFatcaDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        /// <summary>
        /// getAuditJobbingDtlsAsync and getAuditDeliveryDtlsAsync take identical parameter lists,
        /// so a call meant for one compiles against the other as well.
        /// </summary>
        public void getAuditJobbingDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditJobbingDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType));
            return;
        }
        
        public void getAuditDeliveryDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditDeliveryDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType));
            return;
        }
    }
}
