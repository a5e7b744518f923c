namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Starts the family master job on a thread-pool task and returns at once. The caller gets
        /// no task, no completion signal and no result, so it cannot tell when the job has finished
        /// or whether it ran at all. userState is accepted but never read here or in any of the
        /// other methods below.
        /// </summary>
        public void GetDosFamilyMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            // Task.Factory.StartNew uses the default scheduler, so the service call runs off the
            // calling thread, such as the WPF UI thread. Anything the caller sets up after this
            // method returns may run before, during or after the call.
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                // Any exception from the call, including a communication fault, timeout or faulted
                // channel, ends here with nothing recorded. The task therefore always completes
                // normally, and no failure ever reaches the caller or the unobserved-task
                // exception handler.
                try {
                    ((MyService)(this)).GetDosFamilyMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Same pattern as the family master job, with lcSubString passed through in the position
        /// the contract expects.
        /// </summary>
        public void GetDosSubFamilyMasterAsync(string lcMainString, string lcSubString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                // Failures are dropped here as they are in the other methods, so a sub-family job
                // that fails leaves no output and gives no sign of it.
                try {
                    ((MyService)(this)).GetDosSubFamilyMaster(lcMainString, lcSubString, tcfilename, tncopies, tnFileType, tcFirmname);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Starts the accounts setup master listing in the background. The file name, copy count
        /// and file type are passed to the service unchanged and are not checked on this side.
        /// </summary>
        public void GetDosSetupAccountsMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetDosSetupAccountsMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// tcOptionType is passed after the code range, and the delivery and turnover brokerage
        /// contracts both expect that order. Keep the positional order in step with the interface
        /// when adding parameters.
        /// </summary>
        public void GetDosDeliveryBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetDosDeliveryBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Starts building the depository transfer instructions from beneficiary to client. The
        /// DateTime arguments are passed as given, with no check on their range or their order
        /// relative to each other.
        /// </summary>
        public void GetBeneficiaryToClientAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, int tnUccInstruction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetBeneficiaryToClient(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, tnUccInstruction);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// vuserState is a real contract argument and is separate from the unused userState at the
        /// end. The output, list and source file names are passed through unchanged.
        /// </summary>
        public void getBenToPoolDosFileAsync(string cOutputFileName, string BenToPoolFile, int tnNoOfCopies, string tcCompnayName, string tcAction, string vuserState, string ListFileName, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).getBenToPoolDosFile(cOutputFileName, BenToPoolFile, tnNoOfCopies, tcCompnayName, tcAction, vuserState, ListFileName, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// SerialMaxEntries is sent as a string. The format flags, such as tnEdpmversion,
        /// tnSpeedeexport, tnEasiformat and tnUccFormat, are plain ints, so their positions must
        /// match the contract exactly.
        /// </summary>
        public void GetBenToPoolExportAsync(string ListFileName, string BentopoolFile, string SerialMaxEntries, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetBenToPoolExport(ListFileName, BentopoolFile, SerialMaxEntries, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// The tcInstruction list is handed to a background task. If the caller changes that list
        /// after this returns, the service call may see the change.
        /// </summary>
        public void bentopoolnotionalAsync(string tcFilename, int tnNotionalentries, string tcBentopoolxmlfile, System.Collections.Generic.List<Model.GetBeneficiaryToPool> tcInstruction, System.DateTime tdTransactiondate, string tcBackend, System.DateTime tdExecutiondate, string tcDepository, string tcTransfercritieria, string tcBentopoolsettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).bentopoolnotional(tcFilename, tnNotionalentries, tcBentopoolxmlfile, tcInstruction, tdTransactiondate, tcBackend, tdExecutiondate, tcDepository, tcTransfercritieria, tcBentopoolsettlementfilter);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Starts the delivery position detail job for the given depository participant and
        /// execution date in the background.
        /// </summary>
        public void GetDeliveryPositinDetAsync(string tcSlipbookxmlfile, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOrderby, string tcInstructiontype, int tnProductBreakup, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetDeliveryPositinDet(tcSlipbookxmlfile, tcDpid, tcDepository, tdExecutiondate, tcCashsettlementfilter, tcExcashsettlementfilter, tcOrderby, tcInstructiontype, tnProductBreakup, tdTransDate);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// lnExtraBlankLine and tnNoOfCopies are forwarded without any bounds check. Zero or
        /// negative values go to the service as given.
        /// </summary>
        public void getDelPosDosFileAsync(string cOutputFileName, int tnNoOfCopies, string ListFileName, string tcAction, string vuserState, string DpName, System.DateTime tdExecutiondate, System.DateTime tdTransactiondate, string DpID, string Depository, string Address, int lnExtraBlankLine, string tcInstructionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).getDelPosDosFile(cOutputFileName, tnNoOfCopies, ListFileName, tcAction, vuserState, DpName, tdExecutiondate, tdTransactiondate, DpID, Depository, Address, lnExtraBlankLine, tcInstructionType);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// tcTransactionDate is a DateTime despite its prefix. It is the last contract argument.
        /// </summary>
        public void DosDelBrokChkFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).DosDelBrokChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Takes only the settlement filter. Nothing comes back to the caller, so the check result
        /// can be known only through the service.
        /// </summary>
        public void getDeliverybrokeragecheckAsync(string tcSettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).getDeliverybrokeragecheck(tcSettlementfilter);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// p_Error is passed in as input. Any value the service produces for it cannot come back
        /// through this method.
        /// </summary>
        public void LiquidationletterAsync(int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).Liquidationletter(tnAngleselection, tnTampleteField, tcMainstring, tcSubstring, p_Error);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// This is the WPF variant of the liquidation letter job. It has the same arguments except
        /// p_Error.
        /// </summary>
        public void Liquidationletter_WPFAsync(int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).Liquidationletter_WPF(tnAngleselection, tnTampleteField, tcMainstring, tcSubstring);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Starts the liquidation layout lookup in the background. Any layout the service returns
        /// is discarded here, so this method cannot be used to load layouts on the client.
        /// </summary>
        public void GetLiqLayoutDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetLiqLayoutDetail();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// This is the WPF variant of the layout lookup. Any returned value is discarded in the
        /// same way.
        /// </summary>
        public void GetLiqLayoutDetail_WPFAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).GetLiqLayoutDetail_WPF();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Starts sending the liquidation letter mail in the background. A failed send is dropped
        /// without notice, so the caller cannot tell whether any mail went out.
        /// </summary>
        public void SendLiquidationLetterMailAsync(string reportTypeName, string pResult, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    ((MyService)(this)).SendLiquidationLetterMail(reportTypeName, pResult);
                }
                catch (System.Exception e) {
                }
            });
        }
    }
}
