namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {

        /// <summary>
        /// Passes all arguments through unchanged. The DateTime keeps the caller's Kind, and no
        /// range or null check is made on the strings before sending.
        /// </summary>
        public void getSettlementDetailsAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getSettlementDetails(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, OptionName);
                }
                catch (System.Exception ex) {
                    // The log entry uses the operation name only, not the arguments, so a failed
                    // request cannot be identified from this line alone.
                    Helper.LogEntry.Error("getSettlementDetails", ex);
                }
            });
        }

        /// <summary>
        /// The entity is sent as given. A null param is not checked here, and any resulting failure
        /// is only logged.
        /// </summary>
        public void getProbableShortageAsync(Model.ShortageDeliveryEntity param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getProbableShortage(param);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getProbableShortage", ex);
                }
            });
        }

        /// <summary>
        /// There are eighteen positional arguments, and many adjacent strings have the same type.
        /// Swapping two filters still compiles, so keep the order identical to the Channel call
        /// below.
        /// </summary>
        public void getShortageDeliveryAsync(int tnAngleselection, int tnDatasessionid, string tcBackEnd, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcExcelFileName, string tcFirmFilter, string tcProductfilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    // The argument order here must match the service contract exactly. Note that
                    // tnAngleselection comes before tnDatasessionid here, unlike in
                    // getSettlementDetails.
                    this.Channel.getShortageDelivery(tnAngleselection, tnDatasessionid, tcBackEnd, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcExcelFileName, tcFirmFilter, tcProductfilter, tdMarketdate);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getShortageDelivery", ex);
                }
            });
        }

        /// <summary>
        /// Sends the same entity type as getProbableShortage. Which operation runs depends only on
        /// the method chosen.
        /// </summary>
        public void getShortDeliveryDosFileAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getShortDeliveryDosFile(objShortageDeliveryEntity);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getShortDeliveryDosFile", ex);
                }
            });
        }

        public void getProbableShortDosFileAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getProbableShortDosFile(objShortageDeliveryEntity);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getProbableShortDosFile", ex);
                }
            });
        }

        /// <summary>
        /// This runs in the background like the others, so any report name the service produces
        /// does not come back to this caller.
        /// </summary>
        public void GetShortageReportNameAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetShortageReportName(objShortageDeliveryEntity);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetShortageReportName", ex);
                }
            });
        }

        /// <summary>
        /// Takes no arguments apart from the ignored optional state. Whatever the service returns
        /// is not delivered to the caller.
        /// </summary>
        public void getAllCompaniesAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getAllCompanies();
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getAllCompanies", ex);
                }
            });
        }

        public void getBenMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getBenMaster();
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getBenMaster", ex);
                }
            });
        }

        /// <summary>
        /// This method has thirty-one positional arguments, including five DateTimes and many
        /// adjacent strings and ints. Keep the order identical to the Channel call, because a swap
        /// of same-typed arguments still compiles.
        /// </summary>
        public void getStockAcrossBeneficiaryAsync(string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, string ExcelFileName, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getStockAcrossBeneficiary(tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, ExcelFileName, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getStockAcrossBeneficiary", ex);
                }
            });
        }
        
        /// <summary>
        /// Takes the getStockAcrossBeneficiary arguments plus file, output, copies, company and
        /// entity arguments in between. The parameter lists differ in order, so do not copy one
        /// call's argument list into the other.
        /// </summary>
        public void getBeneficiaryPOADosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string tcExchangecode, string tcBendpcode, string tcBendpid,System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, Model.BeneficiaryPOAStockEntity o, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getBeneficiaryPOADosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, tcExchangecode, tcBendpcode, tcBendpid, tdStartdate, tdEnddate, tdPoadate, tdMarketdate, tcStartcode, tcEndcode, tcBackend, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tnEntiredp, tnEntiredate, tnEntireclients, tnLasclients, tnLastvaluation, tnIlliquidpickup, tdIlliquiddate, tcPerPoastring, o, tnEntirescrips, tcStartscripcode, tcEndscripcode, tnEntireproduct, tcProductcode, tnSebimtfclients);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getBeneficiaryPOADosFile", ex);
                }
            });
        }
        
        /// <summary>
        /// The filter string is passed through unchanged. An empty or null filter is sent as is.
        /// </summary>
        public void getClientAccFilterAsync(int tnAngleselection, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getClientAccFilter(tnAngleselection, lcFilter);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getClientAccFilter", ex);
                }
            });
        }

        public void ClientControlDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.ClientControlDetails();
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("ClientControlDetails", ex);
                }
            });
        }

        public void ClientControlExchPrefAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.ClientControlExchPref();
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("ClientControlExchPref", ex);
                }
            });
        }

        /// <summary>
        /// This method has thirty-one positional arguments mixing filters, flags and dates. The int
        /// "Entire" flags sit just before their matching filter strings, and that pairing must be
        /// kept when editing.
        /// </summary>
        public void ClientControlAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.ClientControl(tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("ClientControl", ex);
                }
            });
        }

        /// <summary>
        /// tnAboveage is a double, unlike the int flags elsewhere in this class. It is sent without
        /// conversion.
        /// </summary>
        public void ClientcontrolbreakupAsync(int tnAngleselection, string tcMainstring, string tcSubstring, string tcFirmFilter, System.DateTime tdPoadate, int tnProductgroup, string tcClientcode, string tcBranchcode, int tnIgnorecusaaccount, double tnAboveage, System.DateTime tdMarketdate, System.DateTime tdSpandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.Clientcontrolbreakup(tnAngleselection, tcMainstring, tcSubstring, tcFirmFilter, tdPoadate, tnProductgroup, tcClientcode, tcBranchcode, tnIgnorecusaaccount, tnAboveage, tdMarketdate, tdSpandate);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("Clientcontrolbreakup", ex);
                }
            });
        }

        /// <summary>
        /// This is ClientControl's argument set with exchange, ordering and file arguments inserted
        /// in the middle. tnOrderBy is a string despite its prefix. Keep the order identical to the
        /// Channel call.
        /// </summary>
        public void GetDosClientControlAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetDosClientControl(tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetDosClientControl", ex);
                }
            });
        }

        /// <summary>
        /// Same parameter list as getContConfPDFClientList. Only the service operation differs.
        /// </summary>
        public void getClientListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getClientList", ex);
                }
            });
        }
        
        public void getContConfPDFClientListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getContConfPDFClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnPrintbouncedContract, tnOnlyFailure, tnMergedContract, tdTransDate);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getContConfPDFClientList", ex);
                }
            });
        }

        /// <summary>
        /// IsSMS defaults to false, so callers that omit it send false, not a null value.
        /// </summary>
        public void getNotionalProfitLossAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, bool tlIncludebf, bool tlOptionsatprevclose, bool IsSMS = false, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getNotionalProfitLoss(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tlIncludebf, tlOptionsatprevclose, IsSMS);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getNotionalProfitLoss", ex);
                }
            });
        }

        public void getNotionalProfitLossDosFileAsync(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getNotionalProfitLossDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getNotionalProfitLossDosFile", ex);
                }
            });
        }

        /// <summary>
        /// The email is handed off in the background. The caller cannot tell whether it was sent,
        /// because failures are only logged.
        /// </summary>
        public void SendEmailAsync(Model.EmailParameter _EmailParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.SendEmail(_EmailParam);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("SendEmail", ex);
                }
            });
        }

        public void GetNotionalReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetNotionalReportName(objNotionalProfitLoss);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetNotionalReportName", ex);
                }
            });
        }

        public void getStockLimitDetailsAsync(System.DateTime tdTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getStockLimitDetails(tdTransactionDate);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getStockLimitDetails", ex);
                }
            });
        }

        public void getDepositoryListAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getDepositoryList();
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getDepositoryList", ex);
                }
            });
        }

        public void GetNormalClientsAsync(string ClientCategory, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetNormalClients(ClientCategory);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetNormalClients", ex);
                }
            });
        }

        /// <summary>
        /// This method has twenty-five positional arguments. The parameter spelling
        /// tcTransfercritieria is part of this signature as written. Keep the order identical to
        /// the Channel call.
        /// </summary>
        public void GetBeneficiaryToClientAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, int tnUccInstruction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetBeneficiaryToClient(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, tnUccInstruction);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetBeneficiaryToClient", ex);
                }
            });
        }

        /// <summary>
        /// The export request is fired and not awaited. Two overlapping calls may run on the
        /// service concurrently and finish in either order.
        /// </summary>
        public void GetBenToPoolExportAsync(string ListFileName, string BentopoolFile, string serial, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetBenToPoolExport(ListFileName, BentopoolFile, serial, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetBenToPoolExport", ex);
                }
            });
        }

        /// <summary>
        /// The slip-book update is fire-and-forget. If it fails, the caller still carries on as if
        /// it succeeded, and the failure appears only in the log.
        /// </summary>
        public void UpdateSlipBookNumberUsedAsync(int Used, string CBooktypeCode, int BookNumber, string slipBook, string ExchCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.UpdateSlipBookNumberUsed(Used, CBooktypeCode, BookNumber, slipBook, ExchCode);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("UpdateSlipBookNumberUsed", ex);
                }
            });
        }

        /// <summary>
        /// Shares its first nine parameters with getNotionalProfitLoss and adds an exchange code
        /// plus client ranges. It has no IsSMS flag.
        /// </summary>
        public void getTransactionsAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, int tnStockExchangeCode, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getTransactions(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tnStockExchangeCode, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getTransactions", ex);
                }
            });
        }

        /// <summary>
        /// Takes a single client code where getNotionalProfitLossDosFile takes Clientcodes. The
        /// filter criteria object is sent as given.
        /// </summary>
        public void getTransactionDosFileAsync(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getTransactionDosFile(ClientCode, objNotionalPrfLossFilterCriteria);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getTransactionDosFile", ex);
                }
            });
        }

        public void GetTxnReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetTxnReportName(objNotionalProfitLoss);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetTxnReportName", ex);
                }
            });
        }
    }
}
