/*
 * Runs each main-report request on the calling thread and hands its outcome to the UI thread
 * through a matching Completed event. Every Run method follows one pattern. When TwoTier is set,
 * it builds a business-layer object from CurrentUserObj and calls it directly; otherwise it gets a
 * fresh client from ServiceFactory.CreateMainReportsClient and calls the service operation of the
 * same name. Any exception from either path is caught and stored rather than rethrown, so every
 * method reaches the dispatcher step. The result, any extra output string and the stored exception
 * are then packed into the event's args, in a delegate queued through
 * Application.Current.Dispatcher.BeginInvoke.
 */
namespace FenraTo.MainReportProxy {
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Produces the balance-sheet report as a clsZipFile plus an XML file name, then reports
        /// both through getBalanceSheetCompleted. The business-layer or service call blocks
        /// whichever thread runs this method until it returns; only the raising of the event moves
        /// to the dispatcher. Both paths receive all filter arguments unchanged and in the same
        /// order, so a new parameter has to be added to the signature and to both calls together.
        /// </summary>
        private void RungetBalanceSheet(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState) {
            // Holds any failure from either path. It stays null on success, and it is what
            // subscribers see as the error in the event args.
            System.Exception _Exception = null;
            // Stays null if the call throws, because the assignment never completes; handlers must
            // check the error before using the result.
            Model.clsZipFile mResult = null;
            // Initialised because the two-tier call takes it by ref, which needs a definitely
            // assigned variable. If a call fails, the event still carries whatever this variable
            // holds: string.Empty unless the callee set it before throwing.
            string tcXMLFileName = string.Empty;
            try {
                // TwoTier picks the path: true runs the report in-process through the business
                // layer with CurrentUserObj, false goes over the service.
                if (this.TwoTier) {
                    // The business-layer object is created for this one call with the current user
                    // object, and the file name comes back through the trailing ref argument.
                    mResult = new BLL.BLLPLPeriodicalBalance(this.CurrentUserObj).getBalanceSheet(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear, ref tcXMLFileName);
                }
                else {
                    // A new client comes from the factory for each request instead of this
                    // instance being reused. The service returns the file name through an out
                    // parameter placed first in the argument list.
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getBalanceSheet(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
                }
            }
            catch (System.Exception ex) {
                // Catching here turns every failure, including one from the factory or a
                // business-layer constructor, into data for the event. The dispatcher step below
                // is therefore reached on both success and failure.
                _Exception = ex;
            }
            // BeginInvoke queues the lambda and returns at once, so handlers never run inside this
            // method's own call. The lambda captures mResult, tcXMLFileName and _Exception, none
            // of which change after this point.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // The null test runs on the dispatcher thread when the queued lambda executes, not
                // when it is queued. If nothing is subscribed at that moment, the outcome is
                // dropped without notice.
                if ((this.getBalanceSheetCompleted != null)) {
                    // The results array holds the zip result first and the file name second, in
                    // the order passed to the event-args constructor. False is passed for the flag
                    // after the exception on every call, since nothing here cancels a request.
                    this.getBalanceSheetCompleted(this, new getBalanceSheetCompletedEventArgs(new object[] {
                                mResult,
                                tcXMLFileName}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Same flow as RungetBalanceSheet, but calls getProfitloss on the same
        /// BLLPLPeriodicalBalance class or service with an identical argument list, and raises
        /// getProfitlossCompleted with the result and the XML file name.
        /// </summary>
        private void RungetProfitloss(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            // Must be assigned before the ref call in the two-tier branch; on failure it is
            // delivered as it stands.
            string tcXMLFileName = string.Empty;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLPLPeriodicalBalance(this.CurrentUserObj).getProfitloss(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear, ref tcXMLFileName);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    // Here too the file name arrives through the leading out parameter rather than
                    // the trailing ref of the in-process call, so argument order differs between
                    // the two calls.
                    mResult = client.getProfitloss(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
                }
            }
            catch (System.Exception ex) {
                // The caught exception is forwarded, not logged or rethrown;
                // getProfitlossCompleted is the only place the caller learns of a failure.
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getProfitlossCompleted != null)) {
                    // Two results are packed, the zip and then the file name.
                    this.getProfitlossCompleted(this, new getProfitlossCompletedEventArgs(new object[] {
                                mResult,
                                tcXMLFileName}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Runs a client search through bllSTTAnnexurePrintOut or the service with the angle
        /// selection, filter string and ignore-confirm flag, and raises getSttClientSearchCompleted
        /// with a one-element result array.
        /// </summary>
        private void RungetSttClientSearch(int tnAngleSelection, string tcFilterString, int tnIgnoreconfirm, object userState) {
            System.Exception _Exception = null;
            // Single-result methods like this one have no extra output variable; the zip result is
            // the only value handed on.
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    // The in-process call takes the same three arguments in the same order as the
                    // service operation, with no ref or out value.
                    mResult = new BLL.bllSTTAnnexurePrintOut(this.CurrentUserObj).getSttClientSearch(tnAngleSelection, tcFilterString, tnIgnoreconfirm);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getSttClientSearch(tnAngleSelection, tcFilterString, tnIgnoreconfirm);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getSttClientSearchCompleted != null)) {
                    // The array has one element; on failure it holds null and the exception
                    // carries the cause.
                    this.getSttClientSearchCompleted(this, new getSttClientSearchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Searches the courier master through BLLCourierRegister or the service with a filter
        /// string and an option type, then raises getCourierMasterSearchCompleted.
        /// </summary>
        private void RungetCourierMasterSearch(string tcFilterString, string tcOptionType, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLCourierRegister(this.CurrentUserObj).getCourierMasterSearch(tcFilterString, tcOptionType);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getCourierMasterSearch(tcFilterString, tcOptionType);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            // BeginInvoke never runs the delegate synchronously, so even on the dispatcher thread
            // the handler runs only after this method has returned.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getCourierMasterSearchCompleted != null)) {
                    this.getCourierMasterSearchCompleted(this, new getCourierMasterSearchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Loads debit/credit note details from BLLDebitCreditNote or the service by operation type
        /// and main string, and raises getDebitCreditNoteDetailsCompleted.
        /// </summary>
        private void RungetDebitCreditNoteDetails(string tcOpType, string tcMainstring, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLDebitCreditNote(this.CurrentUserObj).getDebitCreditNoteDetails(tcOpType, tcMainstring);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getDebitCreditNoteDetails(tcOpType, tcMainstring);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getDebitCreditNoteDetailsCompleted != null)) {
                    this.getDebitCreditNoteDetailsCompleted(this, new getDebitCreditNoteDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Uses the same BLLDebitCreditNote class as the previous method, here with only the main
        /// string, and reports through getCashBankClientCompleted.
        /// </summary>
        private void RungetCashBankClient(string tcMainstring, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLDebitCreditNote(this.CurrentUserObj).getCashBankClient(tcMainstring);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getCashBankClient(tcMainstring);
                }
            }
            catch (System.Exception ex) {
                // As elsewhere, the exception takes the place of the result but does not stop the
                // notification.
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getCashBankClientCompleted != null)) {
                    this.getCashBankClientCompleted(this, new getCashBankClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Forwards twelve filter and option values, from the client filter through the file
        /// location, to Financedigitalclifilter on bllFinanceDematConfirmation or the service. Both
        /// calls keep the same order, and the method raises FinancedigitalclifilterCompleted.
        /// </summary>
        private void RunFinancedigitalclifilter(string tcClientFilter, int tnSortorder, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyclients, int tnAngleselection, string tcClientnamefilter, string tcDigitalprovider, int tnMergeclientmargin, int tnPrintacctwithouttran, int tnIgnoreinactiveclient, string tcFileLocation, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllFinanceDematConfirmation(this.CurrentUserObj).Financedigitalclifilter(tcClientFilter, tnSortorder, tdStartdate, tdEnddate, tnOnlyclients, tnAngleselection, tcClientnamefilter, tcDigitalprovider, tnMergeclientmargin, tnPrintacctwithouttran, tnIgnoreinactiveclient, tcFileLocation);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.Financedigitalclifilter(tcClientFilter, tnSortorder, tdStartdate, tdEnddate, tnOnlyclients, tnAngleselection, tcClientnamefilter, tcDigitalprovider, tnMergeclientmargin, tnPrintacctwithouttran, tnIgnoreinactiveclient, tcFileLocation);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.FinancedigitalclifilterCompleted != null)) {
                    this.FinancedigitalclifilterCompleted(this, new FinancedigitalclifilterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Takes no query arguments besides userState; both paths call GetFinanceDematConfDetails
        /// with none, and the outcome goes to GetFinanceDematConfDetailsCompleted.
        /// </summary>
        private void RunGetFinanceDematConfDetails(object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllFinanceDematConfirmation(this.CurrentUserObj).GetFinanceDematConfDetails();
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    // Even with no arguments, a fresh client is still created for this single
                    // call.
                    mResult = client.GetFinanceDematConfDetails();
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetFinanceDematConfDetailsCompleted != null)) {
                    // userState is passed through untouched, which lets a handler tell apart the
                    // completions of overlapping requests.
                    this.GetFinanceDematConfDetailsCompleted(this, new GetFinanceDematConfDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Sends eleven filter values to getClientPrintInformation on bllFinanceDematConfirmation
        /// or the service, and raises getClientPrintInformationCompleted.
        /// </summary>
        private void RungetClientPrintInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllFinanceDematConfirmation(this.CurrentUserObj).getClientPrintInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getClientPrintInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getClientPrintInformationCompleted != null)) {
                    this.getClientPrintInformationCompleted(this, new getClientPrintInformationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Takes the same eleven values in the same order as RungetClientPrintInformation. It
        /// differs only in calling getClientEmailInformation and raising
        /// getClientEmailInformationCompleted.
        /// </summary>
        private void RungetClientEmailInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllFinanceDematConfirmation(this.CurrentUserObj).getClientEmailInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getClientEmailInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getClientEmailInformationCompleted != null)) {
                    this.getClientEmailInformationCompleted(this, new getClientEmailInformationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Like the print and e-mail variants, but tcMainString is inserted after the exchange
        /// code. That gives twelve values, in that order, for getClientFDInformation, after which
        /// the method raises getClientFDInformationCompleted.
        /// </summary>
        private void RungetClientFDInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularExchange, string tcExchangecode, string tcMainString, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllFinanceDematConfirmation(this.CurrentUserObj).getClientFDInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularExchange, tcExchangecode, tcMainString, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getClientFDInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularExchange, tcExchangecode, tcMainString, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getClientFDInformationCompleted != null)) {
                    this.getClientFDInformationCompleted(this, new getClientFDInformationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Fetches holding statement details from bllHoldingStatement or the service and raises
        /// GetHoldingStatementDetailsCompleted. The inputs are a date range, beneficiary, scrip and
        /// client filters, two flags and an option type.
        /// </summary>
        private void RunGetHoldingStatementDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, int tnIncludenotionalentries, int tnAngleSelection, string tcClientfilter, int tnchkIncomplete, string lcOptionType, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllHoldingStatement(this.CurrentUserObj).GetHoldingStatementDetails(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tnIncludenotionalentries, tnAngleSelection, tcClientfilter, tnchkIncomplete, lcOptionType);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    // Both calls pass the nine values in the signature's order, with no output
                    // parameter.
                    mResult = client.GetHoldingStatementDetails(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tnIncludenotionalentries, tnAngleSelection, tcClientfilter, tnchkIncomplete, lcOptionType);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetHoldingStatementDetailsCompleted != null)) {
                    this.GetHoldingStatementDetailsCompleted(this, new GetHoldingStatementDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Calls DematTransactionReconciliation on the same bllHoldingStatement class with dates,
        /// three filters and an option string, and raises DematTransactionReconciliationCompleted.
        /// </summary>
        private void RunDematTransactionReconciliation(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, string tcDematfilter, string Option, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllHoldingStatement(this.CurrentUserObj).DematTransactionReconciliation(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tcDematfilter, Option);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.DematTransactionReconciliation(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tcDematfilter, Option);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.DematTransactionReconciliationCompleted != null)) {
                    this.DematTransactionReconciliationCompleted(this, new DematTransactionReconciliationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Builds the contract register from bllContractRegister or the service for a date range
        /// and an option type, and raises ContractregisterCompleted.
        /// </summary>
        private void RunContractregister(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptiontyp, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllContractRegister(this.CurrentUserObj).Contractregister(tdStartdate, tdEnddate, tcOptiontyp);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.Contractregister(tdStartdate, tdEnddate, tcOptiontyp);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.ContractregisterCompleted != null)) {
                    this.ContractregisterCompleted(this, new ContractregisterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// A second bllContractRegister operation, which yields an output-type string alongside the
        /// zip. That string travels as the second result in getDosContractregisterCompleted.
        /// </summary>
        private void RungetDosContractregister(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            // Initialised for the ref argument of the two-tier call; the service fills it through
            // the leading out parameter instead. On failure, the event carries string.Empty unless
            // the callee set it first.
            string p_OutputType = string.Empty;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllContractRegister(this.CurrentUserObj).getDosContractregister(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy, ref p_OutputType);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    // The out parameter comes first in the service call, whereas the in-process
                    // call takes it by ref at the end.
                    mResult = client.getDosContractregister(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getDosContractregisterCompleted != null)) {
                    // Result order is the zip, then the output type.
                    this.getDosContractregisterCompleted(this, new getDosContractregisterCompletedEventArgs(new object[] {
                                mResult,
                                p_OutputType}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Calls getCBCode for a long batch number through BLLPaymentDetails or the service, and
        /// raises getCBCodeCompleted.
        /// </summary>
        private void RungetCBCode(long tnBatchnumber, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLPaymentDetails(this.CurrentUserObj).getCBCode(tnBatchnumber);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    mResult = client.getCBCode(tnBatchnumber);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getCBCodeCompleted != null)) {
                    this.getCBCodeCompleted(this, new getCBCodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Produces cheque details for a cheque-number range, export criteria, dates, a starting
        /// physical number, a cash/bank code, an RTGS export format, an accepted mode, a
        /// PaymentDetailsSC object and a reversal flag. It raises ChequedetailsCompleted with the
        /// zip and an error string.
        /// </summary>
        private void RunChequedetails(string tcStartchequeno, string tcEndchequeno, string tcExportcriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStartPhysicalno, string tcCashbankcode, string tcRtgsExportFormat, string tcAcceptedmode, Model.PaymentDetailsSC _PaymentDetailsSC, int tnchqprintforreversal, object userState) {
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            // Error text returned alongside the zip rather than in place of it, so a handler sees
            // both. When an exception is thrown instead, it stays string.Empty unless set before
            // the throw.
            string p_error = string.Empty;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLPaymentDetails(this.CurrentUserObj).Chequedetails(tcStartchequeno, tcEndchequeno, tcExportcriteria, tdStartdate, tdEnddate, tnStartPhysicalno, tcCashbankcode, tcRtgsExportFormat, tcAcceptedmode, _PaymentDetailsSC, tnchqprintforreversal, ref p_error);
                }
                else {
                    MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                    // As with the other two-output calls, the error string is the leading out
                    // parameter here and the trailing ref parameter in the in-process call.
                    mResult = client.Chequedetails(out p_error, tcStartchequeno, tcEndchequeno, tcExportcriteria, tdStartdate, tdEnddate, tnStartPhysicalno, tcCashbankcode, tcRtgsExportFormat, tcAcceptedmode, _PaymentDetailsSC, tnchqprintforreversal);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.ChequedetailsCompleted != null)) {
                    // Result order is the zip, then p_error.
                    this.ChequedetailsCompleted(this, new ChequedetailsCompletedEventArgs(new object[] {
                                mResult,
                                p_error}, _Exception, false, userState));
                }
            }));
        }
    }
}
