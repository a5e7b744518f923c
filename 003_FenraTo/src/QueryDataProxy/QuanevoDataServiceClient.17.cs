namespace FenraTo.QueryDataProxy {
    using System;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        /// <summary>
        /// Runs the pledge-details call on a background task and returns at once, so the caller
        /// gets no task to await. Anything the call produces or throws stays inside that task.
        /// </summary>
        public void GetPledgeDetailsAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, object userState = null) {
            // Task.Factory.StartNew queues the delegate on the default thread-pool scheduler, so
            // the call does not run on the caller's thread. A UI caller must marshal any results
            // back itself.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                // userState is not passed on here. The call binds to whichever overload matches
                // these nine arguments, so no per-call state reaches it.
                this.GetPledgeDetailsAsync(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
            }));
        }
        
        /// <summary>
        /// Same fire-and-forget pattern. The twenty arguments are forwarded in declared order, and
        /// several share a type (int flags and DateTime values), so a reordering would still
        /// compile but send values to the wrong parameters.
        /// </summary>
        public void ExportEarlyPayinAsync(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnActualpayin, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdPreviousexecutiondate, bool tlPrincipaltoearlypayin, string tcTransfercriteria, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, int tnEasiformat, int tnDailyscripmaster, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                // userState is dropped. Only the twenty declared values are forwarded.
                this.ExportEarlyPayinAsync(tcXmlfile, tcDpCode, tnSpeedeformat, tnActualpayin, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tcFiletoimport, tdPreviousexecutiondate, tlPrincipaltoearlypayin, tcTransfercriteria, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tnEasiformat, tnDailyscripmaster, tdTransactiondate);
            }));
        }
        
        /// <summary>
        /// The file name is forwarded unchanged. A null or empty name is not checked here and goes
        /// through as given.
        /// </summary>
        public void GetNotionalfileAsync(string filename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetNotionalfileAsync(filename);
            }));
        }
        
        /// <summary>
        /// Same pattern. The start/end client names, codes and dates are forwarded as given, with
        /// no check that start comes before end.
        /// </summary>
        public void getCollateralStatementAsync(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, string tcFileName, int tnNoOfCopies, int tnPageSkip, string tcReportselect, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getCollateralStatementAsync(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode, tcFileName, tnNoOfCopies, tnPageSkip, tcReportselect);
            }));
        }
        
        /// <summary>
        /// Twenty-six arguments with many adjacent ints and strings. Positional order here must
        /// match the called overload exactly, because swapped same-typed values would not be caught
        /// by the compiler.
        /// </summary>
        public void getDerBillBreakupAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string tcProductfilter, string tcScripfilter, int tnExcludeOptionsbf, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getDerBillBreakupAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmfilter, tcProductfilter, tcScripfilter, tnExcludeOptionsbf);
            }));
        }
        
        /// <summary>
        /// Same background-dispatch pattern. The call returns before the journal request has
        /// started.
        /// </summary>
        public void getJournalacctbifurAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcMainstring, string tcFirmfilter, string tcGroupcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getJournalacctbifurAsync(tdStartdate, tdEnddate, tnIgnorefirmnumber, tcMainstring, tcFirmfilter, tcGroupcode);
            }));
        }
        
        /// <summary>
        /// Both filter strings are forwarded unchanged. Null is neither replaced nor rejected here.
        /// </summary>
        public void getAccountaddressAsync(string tcMainstring, string tcAccountFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getAccountaddressAsync(tcMainstring, tcAccountFilter);
            }));
        }
        
        /// <summary>
        /// The model object is captured by the delegate, not copied. Changes the caller makes to it
        /// before the task runs will be seen by the call.
        /// </summary>
        public void getSEBIMTFClientlistAsync(Model.ModClientlist _Client, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getSEBIMTFClientlistAsync(_Client);
            }));
        }
        
        /// <summary>
        /// The model parameter is captured by reference in the same way as the client list above.
        /// </summary>
        public void SebimtfclientreportAsync(Model.ModTurnoverSC _param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.SebimtfclientreportAsync(_param);
            }));
        }
        
        /// <summary>
        /// Square-off (Sq) and T+1 (T1) values are forwarded in the same positions they are
        /// declared in. Keep the two groups aligned if parameters are added.
        /// </summary>
        public void SebimtfSaudaOthtransferAsync(int tnProductcode, string tcProducttype, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, int tnIgnoremargincheck, int tnSebimtfinboth, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.SebimtfSaudaOthtransferAsync(tnProductcode, tcProducttype, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tnIgnoremargincheck, tnSebimtfinboth, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
            }));
        }
        
        /// <summary>
        /// Fifty arguments with long runs of int flags and DateTime values. Positional forwarding
        /// means any edit to this list must be mirrored in the call below in the same order.
        /// </summary>
        public void SaveSebimtfSaudaothertransferAsync(int tnProductcode, string tcSebimtfxmlfile, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdTransactiondate, int tnIgnoremargincheck, string tcProducttype, string tcCashsettlementfilter, bool tnSaveNormalTrade, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, string tcSebimtfMainxmlfile, int tnStopfurthertransfer, int tnIncludenoneligible, string tcVoucherseries, System.DateTime tdVoucherdate, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, string tcSeriestag, string tcOffsettaccount, int tnSqoffsebimtffirst, int tnFundedstockatcost, int tnSebimtfinbothexchng, int tnIgnoreIntradayTrades, int tnMarksebimtffirst, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                // tnSaveNormalTrade is a bool despite its tn prefix, and it is forwarded as a
                // bool.
                this.SaveSebimtfSaudaothertransferAsync(tnProductcode, tcSebimtfxmlfile, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdTransactiondate, tnIgnoremargincheck, tcProducttype, tcCashsettlementfilter, tnSaveNormalTrade, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tcSebimtfMainxmlfile, tnStopfurthertransfer, tnIncludenoneligible, tcVoucherseries, tdVoucherdate, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tcSeriestag, tcOffsettaccount, tnSqoffsebimtffirst, tnFundedstockatcost, tnSebimtfinbothexchng, tnIgnoreIntradayTrades, tnMarksebimtffirst, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
            }));
        }
        
        /// <summary>
        /// Holds the same date and flag set as the save call above, but in a different order. Do
        /// not copy argument lists between the two methods.
        /// </summary>
        public void SebimtfSaudatransferAsync(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, int tnIncludenoneligible, int tnFundedstockatcost, int tnMarksebimtffirst, int tnSebimtfinbothexchng, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.SebimtfSaudatransferAsync(tnProductcode, tcProducttype, tdTransactiondate, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tnIncludenoneligible, tnFundedstockatcost, tnMarksebimtffirst, tnSebimtfinbothexchng, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
            }));
        }
        
        /// <summary>
        /// A null client code is forwarded as is.
        /// </summary>
        public void GetClientEmailDetailsAsync(string cClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetClientEmailDetailsAsync(cClientCode);
            }));
        }
        
        /// <summary>
        /// tcEndDate is a DateTime despite its tc prefix, and it is passed where a DateTime is
        /// expected.
        /// </summary>
        public void getbenaccountAsync(System.DateTime tdStartdate, System.DateTime tdenddate, int tnPledgetminus1, string tcExchangeOperation, int tnIncludeOwnPoaccount, string lcFileName, int tnNewFormat, string tcExchangecode, System.DateTime tcEndDate, int tnIgnoreRemissier, int tnSingleproaccount, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getbenaccountAsync(tdStartdate, tdenddate, tnPledgetminus1, tcExchangeOperation, tnIncludeOwnPoaccount, lcFileName, tnNewFormat, tcExchangecode, tcEndDate, tnIgnoreRemissier, tnSingleproaccount);
            }));
        }
        
        /// <summary>
        /// Path and file names are forwarded unchanged. No path joining or validation happens here.
        /// </summary>
        public void getbenfilexportAsync(string tcFilepath, string tcxmlfilename, System.DateTime dtstartdate, string tcOperation, string tcExchangecode, int tnOldformat, string lcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getbenfilexportAsync(tcFilepath, tcxmlfilename, dtstartdate, tcOperation, tcExchangecode, tnOldformat, lcFileName);
            }));
        }
        
        /// <summary>
        /// Date range and client-code range are forwarded without ordering checks.
        /// </summary>
        public void getregofsecAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, int tnAngleselection, string tcFirmfilter, string tcoptname, int tnEntireProduct, string tcProductfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getregofsecAsync(tdStartDate, tdEndDate, tcStartclientcode, tcEndclientcode, tcClientfilter, tnAngleselection, tcFirmfilter, tcoptname, tnEntireProduct, tcProductfilter);
            }));
        }
        
        /// <summary>
        /// Both strings are passed straight through.
        /// </summary>
        public void getGlobalposaddAsync(string tcXmlfile, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getGlobalposaddAsync(tcXmlfile, OptionType);
            }));
        }
        
        /// <summary>
        /// The dashboard criteria object is captured by reference, like the other model parameters.
        /// </summary>
        public void GetDashBoardSelectionCriteriaAsync(Model.modDashBoard vDashBoardCriteria, System.DateTime dTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetDashBoardSelectionCriteriaAsync(vDashBoardCriteria, dTransactiondate);
            }));
        }
        
        /// <summary>
        /// The four selection values are forwarded in declared order.
        /// </summary>
        public void GetDashBoradClientListTableAsync(int nAngleSelection, string cOrderCriteria, string cMainString, string cSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetDashBoradClientListTableAsync(nAngleSelection, cOrderCriteria, cMainString, cSubString);
            }));
        }
        
        public void GetClientInformationAsync(string vClientCode, string Optype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetClientInformationAsync(vClientCode, Optype);
            }));
        }
        
        /// <summary>
        /// The firm number and BO id are forwarded together. The call itself decides how they
        /// combine.
        /// </summary>
        public void GetClientImagesAsync(string vClientCode, int vFirmNo, string vDpBoid, string vSoftwareType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetClientImagesAsync(vClientCode, vFirmNo, vDpBoid, vSoftwareType);
            }));
        }
        
        public void GetClientNotesAsync(string vClientCode, string vSoftwareType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetClientNotesAsync(vClientCode, vSoftwareType);
            }));
        }
        
        /// <summary>
        /// IsNSDL selects between depositories downstream. It is forwarded untouched along with the
        /// holding and closing dates.
        /// </summary>
        public void DPClientWiseHoldingAsync(System.DateTime p_HoldingDate, System.DateTime p_ClosingDate, string p_FromClientCode, string p_ToClientCode, string p_FinYear, bool p_Ledgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, string p_cBoidMultiple, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.DPClientWiseHoldingAsync(p_HoldingDate, p_ClosingDate, p_FromClientCode, p_ToClientCode, p_FinYear, p_Ledgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, p_cBoidMultiple);
            }));
        }
        
        /// <summary>
        /// Takes no arguments besides userState, and userState is not forwarded.
        /// </summary>
        public void GetCDSLClosingDate22Async(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetCDSLClosingDate22Async();
            }));
        }
        
        /// <summary>
        /// Several adjacent bools (ledger balance, no holding, IsNSDL) sit next to each other, so
        /// keep their positions in step with the called overload.
        /// </summary>
        public void DPClientWiseTransactionAsync(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, int p_SortOrder, string p_FinYear, bool p_HoldingLedgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.DPClientWiseTransactionAsync(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinYear, p_HoldingLedgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID);
            }));
        }
        
        /// <summary>
        /// p_SortOrder is a long here but an int in the transaction method above. Pass the matching
        /// type for each.
        /// </summary>
        public void DPClientWiseLedgerAsync(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, long p_SortOrder, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.DPClientWiseLedgerAsync(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID);
            }));
        }
        
        /// <summary>
        /// The slip-number range is forwarded as given, with no check that the start number is at
        /// most the end number.
        /// </summary>
        public void DPClientInstructionsAsync(string p_ClientCode, System.DateTime p_FromInstructionDate, System.DateTime p_ToInstructionDate, int p_FormSlipNo, int p_ToSlipNo, string p_SettlementNo, int p_InstructionsType, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.DPClientInstructionsAsync(p_ClientCode, p_FromInstructionDate, p_ToInstructionDate, p_FormSlipNo, p_ToSlipNo, p_SettlementNo, p_InstructionsType, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID);
            }));
        }
        
        /// <summary>
        /// Nine adjacent section flags are forwarded positionally. A swapped pair would compile
        /// silently, so change them with care.
        /// </summary>
        public void DPClientInformationAsync(string p_ClientCode, bool p_IsHolding, bool p_IsTransaction, bool p_IsLedgerBalance, bool p_IsInstruction, bool p_IsFees, bool p_IsSignature, bool p_IsDemat, bool p_IsRemat, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, bool vCDSLAllHolding, System.DateTime vCDSLFromDate, System.DateTime vCDSLToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.DPClientInformationAsync(p_ClientCode, p_IsHolding, p_IsTransaction, p_IsLedgerBalance, p_IsInstruction, p_IsFees, p_IsSignature, p_IsDemat, p_IsRemat, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, vCDSLAllHolding, vCDSLFromDate, vCDSLToDate);
            }));
        }
        
        /// <summary>
        /// The three flag bools plus IsNSDL are forwarded in order.
        /// </summary>
        public void GetDPParamAsync(string Clientcode, bool vIsFinanciaYear, bool vIsDpDetails, bool vIsHoldingDates, bool IsNSDL, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.GetDPParamAsync(Clientcode, vIsFinanciaYear, vIsDpDetails, vIsHoldingDates, IsNSDL);
            }));
        }
        
        /// <summary>
        /// The MISC details model is captured by reference for the background call.
        /// </summary>
        public void getMiscDetailsAsync(string tcClientCode, Model.MISCDetails MISCDataContext, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate() {
                this.getMiscDetailsAsync(tcClientCode, MISCDataContext);
            }));
        }
    }
}
