namespace FenraTo.MISReportProxy {
    using System;
    using System.ServiceModel;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Subscribers are kept in the field adcr, and the accessors update it without a lock. Both
        /// accessors follow the same compare-and-swap loop, so concurrent add and remove calls from
        /// different threads cannot lose each other's changes.
        /// </summary>
        public event System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> getDormantSuspensionDetailCompleted {
            add {
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler = this.adcr;
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> eventHandler;
                do {
                    eventHandler = handler;
                    // Delegate.Combine returns a new delegate and leaves the snapshot unchanged,
                    // so a retry can simply combine again. Combining with a null value leaves the
                    // list as it was, and the same handler added twice is kept twice.
                    System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler2 = ((System.EventHandler<getDormantSuspensionDetailCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value)));
                    // CompareExchange stores handler2 only if adcr still holds the snapshot taken
                    // at the top of this pass, and it always returns the value adcr had. If
                    // another thread changed adcr in between, the returned value differs from the
                    // snapshot, the loop repeats with the newer value, and the combine is rebuilt
                    // on top of it.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adcr, handler2, eventHandler);
                }
                while ((System.Object)handler != (System.Object)eventHandler);
            }
            // Removing a handler from an empty list gives null, so adcr may be null after this
            // accessor runs. Any code that raises the event has to check for null first.
            remove {
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler = this.adcr;
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> eventHandler;
                do {
                    eventHandler = handler;
                    // Delegate.Remove takes out the last occurrence of value only. If value was
                    // never added, the list comes back unchanged and the swap writes the same
                    // reference back.
                    System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler2 = ((System.EventHandler<getDormantSuspensionDetailCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value)));
                    // Remove is retried the same way as add, so a subscriber that is removed while
                    // another thread is adding is not brought back by a stale snapshot.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adcr, handler2, eventHandler);
                }
                while ((System.Object)handler != (System.Object)eventHandler);
            }
        }
        
        /// <summary>
        /// Every *Async method in this class follows the same pattern. It queues the matching
        /// synchronous service call on a thread-pool task and returns at once, before the call has
        /// been sent. The task is not returned, the service result is discarded, and userState is
        /// never read. A caller therefore cannot tell from this method when the call finished,
        /// whether it failed, or what it returned.
        /// </summary>
        public void getSettlementDetailsAsync(string tcDateCategory, System.DateTime tdTransactionDate, string tcSegment, object userState = null) {
            // The anonymous delegate captures the parameters, so the values passed in are the ones
            // sent. Any later change to a mutable argument made by the caller before the task runs
            // is visible to the call.
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getSettlementDetails(tcDateCategory, tdTransactionDate, tcSegment);
            });
        }
        
        /// <summary>
        /// TotalClient is sent exactly as given, and none of the arguments is checked here.
        /// </summary>
        public void SebiReportSaveAsync(System.DateTime TransDate, System.DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, System.DateTime tdVoucherDate, string BatchNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).SebiReportSave(TransDate, PayinDate, ModeofSettle, TotalClient, lcFileName, tdVoucherDate, BatchNo);
            });
        }
        
        /// <summary>
        /// This overload takes no service parameters. It only queues the call, and userState is
        /// accepted but never used.
        /// </summary>
        public void getClientLedgerAndStockClearanceDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getClientLedgerAndStockClearanceDetails();
            });
        }
        
        /// <summary>
        /// The parameter list is long and positional. The order in the StartNew call must match the
        /// service contract exactly, because neighbouring parameters of the same type, such as the
        /// many int flags and DateTime values, would still compile if swapped.
        /// </summary>
        public void fundsecflushoutAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, int tnClearstocks, int Collateraladd, double tnStocktimes, int tnEntirebank, string tcBankcode, short tnIgnorespanmaster, short tnIgnoreInstitution, int tnIngoreInactiveClient, short tnConsideralldone, int tnProcessall, int tnIncludeTurnover, System.DateTime tdIlliquiddate, int tnIgnoresebimtfclient, int tnTotaldays, int tnIgnoreProaccounts, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnoreAdhoc, double tnMaximumretentionamount, int tnIgnorecusaaccount, int tnZeroAccount, System.DateTime tdSettlementdate, int tnOnlycreditaccount, double tnAdditionalpercentage, System.DateTime tdPayindate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).fundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnClearstocks, Collateraladd, tnStocktimes, tnEntirebank, tcBankcode, tnIgnorespanmaster, tnIgnoreInstitution, tnIngoreInactiveClient, tnConsideralldone, tnProcessall, tnIncludeTurnover, tdIlliquiddate, tnIgnoresebimtfclient, tnTotaldays, tnIgnoreProaccounts, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnoreAdhoc, tnMaximumretentionamount, tnIgnorecusaaccount, tnZeroAccount, tdSettlementdate, tnOnlycreditaccount, tnAdditionalpercentage, tdPayindate);
            });
        }
        
        /// <summary>
        /// The order differs from fundsecflushoutAsync after interestAbove, where tnConsideralldone
        /// comes before tdPayindate. Keep each call's argument order in step with its own contract
        /// operation rather than copying from a sibling method.
        /// </summary>
        public void fundsecannexureAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, short tnConsideralldone, System.DateTime tdPayindate, int tnApplyhaircuttorelstock, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).fundsecannexure(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnConsideralldone, tdPayindate, tnApplyhaircuttorelstock, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
            });
        }
        
        /// <summary>
        /// This variant inserts tcFinancialyear after tcDatacriteria and uses tnChargeabove where
        /// the other variants use interestAbove. All later positions are shifted compared with
        /// fundsecflushoutAsync.
        /// </summary>
        public void clifundsecflushoutAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, string tcFinancialyear, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, string tcClientcode, string tcBranchcode, int tnIgnoreHaircut, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, System.DateTime tdPayindate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).clifundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tcFinancialyear, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tcClientcode, tcBranchcode, tnIgnoreHaircut, tdIlliquiddate, tnIgnoreSebimtfproduct, tdPayindate);
            });
        }
        
        /// <summary>
        /// IsBradeLin is the only bool among the flags here, and the other switches are ints. It is
        /// forwarded unchanged.
        /// </summary>
        public void findemexportAsync(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string lcFileName, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketDate, string tcDatacriteria, int tnClearstocks, int tnCollateralAdd, int tnApplyHaircut, bool IsBradeLin, int tnLowestratefirst, int tnConsideralldone, int tnScripvarmargin, int tnRtgsgeneratechequeno, int tnIgnoreinactive, string tcCliTransferfile, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnUppersideqty, int tnTransfertodefault, int tnIgnorecusaaccount, System.DateTime tdPayindate, int tnUsecommonsequence, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).findemexport(tdVoucherdate, tdStartdate, lcFileName, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tdTodaydate, tdPoadate, tdMarketDate, tcDatacriteria, tnClearstocks, tnCollateralAdd, tnApplyHaircut, IsBradeLin, tnLowestratefirst, tnConsideralldone, tnScripvarmargin, tnRtgsgeneratechequeno, tnIgnoreinactive, tcCliTransferfile, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnUppersideqty, tnTransfertodefault, tnIgnorecusaaccount, tdPayindate, tnUsecommonsequence);
            });
        }
        
        /// <summary>
        /// The fileName list is captured by reference, not copied. If the caller changes the list
        /// before the queued task serialises it, the request sends the changed contents.
        /// </summary>
        public void BradeLinfindemexportAsync(string lcFileName, System.DateTime tdStartdate, string tcBenholdingxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcDatacriteria, int tnClearstocks, int tnCollateraladd, int tnApplyhaircut, short tnConsideralldone, int tnScripvarmargin, System.Collections.Generic.List<string> fileName, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnorecusaaccount, System.DateTime tdPayindate, object userState = null) {
            // tnConsideralldone is a short here, while findemexportAsync takes an int for the same
            // name.
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).BradeLinfindemexport(lcFileName, tdStartdate, tcBenholdingxmlfile, tcExchangecode, tdVoucherdate, tdTodaydate, tdPoadate, tdMarketdate, tcDatacriteria, tnClearstocks, tnCollateraladd, tnApplyhaircut, tnConsideralldone, tnScripvarmargin, fileName, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnorecusaaccount, tdPayindate);
            });
        }
        
        public void lastchequenoAndShowCashAsync(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).lastchequenoAndShowCash(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno);
            });
        }
        
        public void getSettlementmasterAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getSettlementmaster(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
            });
        }
        
        /// <summary>
        /// tlFinanceIncludemarginaccount is a bool, unlike the int flags around it. The order here
        /// must match getLetterTheme in the contract.
        /// </summary>
        public void getLetterThemeAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, System.DateTime tdVoucherDate, short tnConsideralldone, int addCollateral, int benHolding, System.DateTime DematTranDate, int tnLowestratefirst, bool tlFinanceIncludemarginaccount, int tnApplyhaircuttorelstock, int tnPrintFinStat, int tnPrintDematStat, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIncludepreviousyear, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getLetterTheme(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tdVoucherDate, tnConsideralldone, addCollateral, benHolding, DematTranDate, tnLowestratefirst, tlFinanceIncludemarginaccount, tnApplyhaircuttorelstock, tnPrintFinStat, tnPrintDematStat, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIncludepreviousyear, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
            });
        }
        
        public void getExchangeDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getExchangeDetails();
            });
        }
        
        public void getExchangeDetailsWithBookTypeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getExchangeDetailsWithBookType();
            });
        }
        
        /// <summary>
        /// This call is queued on its own task, so it may run in parallel with a pending
        /// findemexport call from this client. Nothing in this class orders the two calls.
        /// </summary>
        public void FinDemExportProgressAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).FinDemExportProgress();
            });
        }
        
        public void GetLayoutAsync(string reportCode, string reportName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayout(reportCode, reportName);
            });
        }
        
        public void GetLayoutStreamAsync(string reportCode, string reportName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutStream(reportCode, reportName);
            });
        }
        
        /// <summary>
        /// path is sent unchanged to the service.
        /// </summary>
        public void SaveLayoutAsync(string path, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).SaveLayout(path);
            });
        }
        
        public void UpdateLayoutAsync(string path, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).UpdateLayout(path);
            });
        }
        
        /// <summary>
        /// layout is captured by reference and serialised only when the task runs.
        /// </summary>
        public void DeleteLayoutAsync(Model.LetterLayout layout, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).DeleteLayout(layout);
            });
        }
        
        public void SaveMailBodyAsync(string MailBody, string reportCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).SaveMailBody(MailBody, reportCode);
            });
        }
        
        /// <summary>
        /// tnUniqueMenuID is passed through as given.
        /// </summary>
        public void InsertClientTransferAsync(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).InsertClientTransfer(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
            });
        }
        
        /// <summary>
        /// The six brokerage values are sent in positional order, first through sixth. Swapping two
        /// of them still compiles.
        /// </summary>
        public void FambrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).Fambrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
            });
        }
        
        /// <summary>
        /// tnInclstkprice is an int flag and is forwarded as given.
        /// </summary>
        public void RobrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).Robrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
            });
        }
        
        public void getMisMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getMisMasterDetails();
            });
        }
        
        /// <summary>
        /// cSoftwaretype is the only thing that sets this apart from GetLayoutAsync, and it is
        /// forwarded as given.
        /// </summary>
        public void GetLayoutGridAsync(string reportCode, string reportName, string cSoftwaretype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutGrid(reportCode, reportName, cSoftwaretype);
            });
        }
        
        public void GetLayoutStreamGridAsync(string reportCode, string reportName, string cSoftwaretype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutStreamGrid(reportCode, reportName, cSoftwaretype);
            });
        }
    }
}
