/*
 * Runs each report request on a new thread so the caller returns at once, then raises the matching
 * Completed event on the WPF UI thread. Every method follows the same path. It first reads
 * TwoTier. If TwoTier is true, it builds the in-process SolvoRa.Report.ReportService.MyService
 * with CurrentUserObj and calls it directly. Otherwise it asks
 * ServiceFactory.CreateMyReportsClient for a fresh client and calls that client's blocking method
 * of the same name. Any exception is caught and stored, and the result, the out values, the error
 * and userState are posted to Application.Current.Dispatcher, which raises the event there.
 */
using System;

namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        /// <summary>
        /// Starts the bulk deal DOS-file request without blocking and reports through
        /// getBulkdealdetailsDosFileCompleted. The Model.clsZipFile result goes in slot 0 of the
        /// results array, and the cancelled flag is always false because nothing here can cancel.
        /// Because the attribute makes the debugger step over this method, put breakpoints inside
        /// the lambda bodies to stop in the worker or dispatcher code. Method calls return before
        /// the work is done, so a caller that needs the result must subscribe to the event before
        /// or soon after calling.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void getBulkdealdetailsDosFileAsync(string FileName, System.DateTime TransactionDate, string cOutputFileName, int tnNoOfCopies, string Settlement, string tcAction, string BulkTrades, bool RunDate, bool RunTime, object userState = null) {
                // Each call gets its own dedicated thread rather than a pool thread. A new Thread
                // is a foreground thread by default, so the process keeps running until the
                // request finishes. Two calls made back to back run at the same time, and their
                // Completed events can arrive in either order; userState is what lets a handler
                // tell them apart.
                new System.Threading.Thread(() => { 
                                                      // Both locals are captured by the worker lambda and
                                                      // by the dispatched lambda. They are written on the
                                                      // worker thread and read only after BeginInvoke has
                                                      // queued the callback, so the handler sees their
                                                      // final values.
                                                      Exception ___Exception = null;
                                                      // Stays null if the call throws, so a handler must
                                                      // check the error before using the result.
                                                      Model.clsZipFile ___mReturn = null;
                
                                                      try {
                                                          // The TwoTier flag chooses between an in-process
                                                          // call and a call through a service client. Both
                                                          // branches pass the same arguments in the same
                                                          // order, because this method has no out parameters.
                                                          if (this.TwoTier) {
                                                              // The in-process service is created for each call
                                                              // from CurrentUserObj, so it uses whatever user
                                                              // object is current when the worker thread runs, not
                                                              // when the method was called.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getBulkdealdetailsDosFile(FileName, TransactionDate, cOutputFileName, tnNoOfCopies, Settlement, tcAction, BulkTrades, RunDate, RunTime);
                                                          } else {
                                                              // A new client is created for every request, so no
                                                              // client instance is shared between concurrent calls
                                                              // made on different threads.
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              ___mReturn = ___Client.getBulkdealdetailsDosFile(FileName, TransactionDate, cOutputFileName, tnNoOfCopies, Settlement, tcAction, BulkTrades, RunDate, RunTime);
                                                          }
                                                      } catch (Exception ex) {
                                                               // The exception is stored instead of rethrown. An
                                                               // unhandled exception on this worker thread would
                                                               // end the process, while a stored one reaches the
                                                               // handler as the event's error together with a null
                                                               // result.
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The event must be raised on the UI thread so that
                                                      // handlers can touch WPF controls. This needs a
                                                      // running WPF Application with Application.Current
                                                      // set. BeginInvoke queues the callback and returns
                                                      // without waiting, so the worker thread ends right
                                                      // after posting.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    // The null check runs on the UI thread when the
                                                                    // callback executes. A handler added after the Async
                                                                    // call but before the callback runs is therefore
                                                                    // still invoked, and if nobody is subscribed the
                                                                    // result is dropped.
                                                                    if(this.getBulkdealdetailsDosFileCompleted != null)
                                                                        this.getBulkdealdetailsDosFileCompleted(this, new getBulkdealdetailsDosFileCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the merged contract output and reports five values through
        /// MergedContractCompleted, in this order: the Model.clsZipFile result, vXmlFileName,
        /// lstFilePaths, VOpenPosFile and VFinanceBalFile. The event args class receives them in
        /// exactly that order, so any change to the order must be made in both places.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void MergedContractAsync(string tcCashsettlementfilter, string tcFosettlementfilter, string tcSettlementfilter, string tcLedgerfilter, string tcDigitalfilter, string tcContractFilter, string tcBillChargesFilter, string tcClientfilter, string tcExchangefilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, int tnIgnoreinstitution, string tcStartClientCode, string tcEndClientCode, int ExchangeWiseCont, string tcDeliverystatus, int tnPrintatHo, bool tblasttradedt, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, string ReportType, string ReportLocation, string tcDigitalprovider, string OptType, int tnNoofCopies, int tnGSTContract, int tnSegment, int tnEnableclearcorp, int tnExcludeGstclients, int tnOnlyQrcodeclients, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // The four out targets are declared outside the try
                                                      // block so the dispatched lambda can read them even
                                                      // after a failure. If the call throws before
                                                      // assigning them, the handler receives their
                                                      // starting values: null, null, the empty string and
                                                      // the empty string.
                                                      string vXmlFileName = null; 
																										      System.Collections.Generic.List<string> lstFilePaths = null; 
																										      string VOpenPosFile = string.Empty; 
																										      string VFinanceBalFile = string.Empty; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // In the in-process call the out parameters sit
                                                              // among the ordinary arguments. vXmlFileName,
                                                              // lstFilePaths and VOpenPosFile come after
                                                              // tnPrintatHo, while VFinanceBalFile comes after
                                                              // tblasttradedt. This placement differs from the
                                                              // client call in the else branch, so each list must
                                                              // be kept in line with its own method.
                                                              ___mReturn      = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).MergedContract(tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, tcClientfilter, tcExchangefilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tnIgnoreinstitution, tcStartClientCode, tcEndClientCode, ExchangeWiseCont, tcDeliverystatus, tnPrintatHo, out vXmlFileName, out lstFilePaths, out VOpenPosFile, tblasttradedt, out VFinanceBalFile, UserName, Password, DataString, FinancialYear, FirmNumber, ReportType, ReportLocation, tcDigitalprovider, OptType, tnNoofCopies, tnGSTContract, tnSegment, tnEnableclearcorp, tnExcludeGstclients, tnOnlyQrcodeclients);
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // The client method takes all four out parameters
                                                              // first and then the inputs in their original order,
                                                              // with tblasttradedt straight after tnPrintatHo.
                                                              // When adding a parameter, place it by each method's
                                                              // own signature rather than copying one call's order
                                                              // to the other.
                                                              ___mReturn = ___Client.MergedContract(out vXmlFileName, out lstFilePaths, out VOpenPosFile, out VFinanceBalFile, tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, tcClientfilter, tcExchangefilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tnIgnoreinstitution, tcStartClientCode, tcEndClientCode, ExchangeWiseCont, tcDeliverystatus, tnPrintatHo, tblasttradedt, UserName, Password, DataString, FinancialYear, FirmNumber, ReportType, ReportLocation, tcDigitalprovider, OptType, tnNoofCopies, tnGSTContract, tnSegment, tnEnableclearcorp, tnExcludeGstclients, tnOnlyQrcodeclients);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The array passed to
                                                      // MergedContractCompletedEventArgs holds the return
                                                      // value first, then the out values in the order they
                                                      // were declared above.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    // When no handler is attached, the XML file name,
                                                                    // file path list and other out values are lost with
                                                                    // the result.
                                                                    if(this.MergedContractCompleted != null)
                                                                        this.MergedContractCompleted(this, new MergedContractCompletedEventArgs(new object[] {
                                                                                        ___mReturn, vXmlFileName, lstFilePaths, VOpenPosFile, VFinanceBalFile}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Starts building the full PDF and reports the string result through
        /// GenerateEntirePdfCompleted. Unlike most methods here, this one calls only the client
        /// branch.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void GenerateEntirePdfAsync(string FileName, string Date, System.Collections.Generic.List<string> DataFile, bool PrintInlandLetter, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string FinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      // The result type here is string, not
                                                      // Model.clsZipFile. A handler therefore reads slot 0
                                                      // of the results array as a string.
                                                      string ___mReturn = null;
                
                                                      try {
                                                          // Only the negated TwoTier case makes a call. When
                                                          // TwoTier is true, the try block does nothing and
                                                          // the event is still raised with a null result and a
                                                          // null error, which looks like success with no
                                                          // output to the handler.
                                                          if (!this.TwoTier) {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // DataFile and Parameters are lists passed by
                                                              // reference into the worker thread. Changes the
                                                              // caller makes to them after this method returns can
                                                              // be seen by the call if it has not yet read them.
                                                              ___mReturn = ___Client.GenerateEntirePdf(FileName, Date, DataFile, PrintInlandLetter, AlterNateColor, pMCSFormat, Parameters, FinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The callback is posted in both TwoTier modes, so
                                                      // every call to this method produces exactly one
                                                      // GenerateEntirePdfCompleted event whether or not a
                                                      // request was made.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.GenerateEntirePdfCompleted != null)
                                                                        this.GenerateEntirePdfCompleted(this, new GenerateEntirePdfCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the margin declaration PDF and reports a single string through
        /// MarginDeclEntirePDFCompleted. Both TwoTier branches pass the same fourteen arguments in
        /// the same order.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void MarginDeclEntirePDFAsync(System.Collections.Generic.List<string> tcFileName, string tcTelnoFen, System.DateTime tdTranDate, string lcOutputFormat, int tnPOAValue, int tnPPOAValue, int tnExposureMargin, int tnHairCutApply, int tnScripVarMargin, int tnCustomFormat, int tnMasterAsAddition, string tcBlackColour, string tcSpecialMessage, int tnLatestCircular, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      // The string result starts as null and stays null
                                                      // when the call throws.
                                                      string ___mReturn = null;
                
                                                      try {
                                                          // In-process branch: the service built from
                                                          // CurrentUserObj handles the request on this worker
                                                          // thread.
                                                          if (this.TwoTier) {
                                                      	      ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).MarginDeclEntirePDF(tcFileName, tcTelnoFen, tdTranDate, lcOutputFormat, tnPOAValue, tnPPOAValue, tnExposureMargin, tnHairCutApply, tnScripVarMargin, tnCustomFormat, tnMasterAsAddition, tcBlackColour, tcSpecialMessage, tnLatestCircular);
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // Client branch: tcFileName is a list sent as the
                                                              // first argument, and the client returns the string
                                                              // result directly.
                                                              ___mReturn = ___Client.MarginDeclEntirePDF(tcFileName, tcTelnoFen, tdTranDate, lcOutputFormat, tnPOAValue, tnPPOAValue, tnExposureMargin, tnHairCutApply, tnScripVarMargin, tnCustomFormat, tnMasterAsAddition, tcBlackColour, tcSpecialMessage, tnLatestCircular);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // Like the other methods, the margin result and any
                                                      // error are handed to the UI thread together. A
                                                      // handler gets either a result with a null error, or
                                                      // a null result with the exception.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.MarginDeclEntirePDFCompleted != null)
                                                                        this.MarginDeclEntirePDFCompleted(this, new MarginDeclEntirePDFCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the weekly ledger PDF for the given client filters and date range, and reports
        /// a string result through getWeeklyLedgerEntirePDFCompleted. The three DateTime arguments
        /// are passed on unchanged; nothing here checks that tdStartDate is not later than
        /// tdEndDate.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void getWeeklyLedgerEntirePDFAsync(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      // Holds the string result until the UI-thread
                                                      // callback reads it; it is null when the call fails.
                                                      string ___mReturn = null;
                
                                                      try {
                                                          if (this.TwoTier) {
                                                              // The in-process call takes the same eleven
                                                              // arguments in the same order as the client call
                                                              // below.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getWeeklyLedgerEntirePDF(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm);
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              ___mReturn = ___Client.getWeeklyLedgerEntirePDF(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The event is raised from the dispatcher queue, so
                                                      // a handler runs only after UI work already queued
                                                      // on that dispatcher.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.getWeeklyLedgerEntirePDFCompleted != null)
                                                                        this.getWeeklyLedgerEntirePDFCompleted(this, new getWeeklyLedgerEntirePDFCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Asks the service to build a zip from the given list of paths and reports the resulting
        /// string through CreateZipCompleted.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void CreateZipAsync(System.Collections.Generic.List<string> arr, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      // The return value is a string here, unlike the
                                                      // methods that return Model.clsZipFile.
                                                      string ___mReturn = null;
                
                                                      try {
                                                          if (this.TwoTier) {
                                                              // The list arr is handed over by reference to the
                                                              // in-process service on the worker thread; changing
                                                              // it on the UI thread while the call runs would race
                                                              // with that service.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).CreateZip(arr);
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // An empty or null list is passed through unchanged;
                                                              // how it is handled depends on the service's
                                                              // CreateZip.
                                                              ___mReturn = ___Client.CreateZip(arr);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // userState goes back unchanged in the event args,
                                                      // so a caller that starts several zips can match
                                                      // each completion to its request.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.CreateZipCompleted != null)
                                                                        this.CreateZipCompleted(this, new CreateZipCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests stock register data and reports the Model.clsZipFile result plus the list of
        /// data file names through StockRegisterDataCompleted. The handler receives the list in
        /// slot 1 of the results array.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void StockRegisterDataAsync(int tnEntireClient, int tnEntireBranch, int tnEntireDP, string tcClientCode, string tcBranchFilter, string tcDpCode, string tcDPID, string tcPoolTransaction, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCorporateAction, string CalledFrom, int tnEntirescrip, string tcScripfilter, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Declared outside the try block so it can be sent
                                                      // to the handler. It stays null if the call throws
                                                      // before setting it.
                                                      System.Collections.Generic.List<string> DataFileName = null; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // The in-process method takes the out list last,
                                                              // after tcScripfilter.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).StockRegisterData(tnEntireClient, tnEntireBranch, tnEntireDP, tcClientCode, tcBranchFilter, tcDpCode, tcDPID, tcPoolTransaction, tdStartdate, tdEnddate, tnCorporateAction, CalledFrom, tnEntirescrip, tcScripfilter, out DataFileName
                                                              );
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // The client method takes the out list first and the
                                                              // fourteen inputs after it, so the two calls differ
                                                              // only in where the out argument goes.
                                                              ___mReturn = ___Client.StockRegisterData(out DataFileName, tnEntireClient, tnEntireBranch, tnEntireDP, tcClientCode, tcBranchFilter, tcDpCode, tcDPID, tcPoolTransaction, tdStartdate, tdEnddate, tnCorporateAction, CalledFrom, tnEntirescrip, tcScripfilter);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The result and DataFileName are packed together,
                                                      // so a handler can use both the zip and the file
                                                      // names from one event.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.StockRegisterDataCompleted != null)
                                                                        this.StockRegisterDataCompleted(this, new StockRegisterDataCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        DataFileName}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the DOS-format stock register for the given zip file name and reports a
        /// Model.clsZipFile through DosStockRegisterCompleted. TranDate and LedgerDate are passed
        /// as strings, so their format is whatever the caller supplies.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void DosStockRegisterAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      // Stays null when the call throws, so the handler
                                                      // must read the error first.
                                                      Model.clsZipFile ___mReturn = null;
                
                                                      try {
                                                          if (this.TwoTier) {
                                                              // The in-process branch passes the six arguments in
                                                              // the same order as the client branch.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).DosStockRegister(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              ___mReturn = ___Client.DosStockRegister(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // One event is raised per call, on the UI thread,
                                                      // carrying only the Model.clsZipFile result.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.DosStockRegisterCompleted != null)
                                                                        this.DosStockRegisterCompleted(this, new DosStockRegisterCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the client stock register for a date range and a list of file names, and
        /// reports a Model.clsZipFile through GenerateClientStockRegisterCompleted. Both branches
        /// take the nine arguments in the same order.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void GenerateClientStockRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      // Starts as null and is set only when one of the two
                                                      // calls returns normally.
                                                      Model.clsZipFile ___mReturn = null;
                
                                                      try {
                                                          if (this.TwoTier) {
                                                              // The filename list is shared with the caller by
                                                              // reference while the worker thread uses it.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GenerateClientStockRegister(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat);
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              ___mReturn = ___Client.GenerateClientStockRegister(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The handler runs on the UI thread and gets
                                                      // userState back as supplied to this method.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.GenerateClientStockRegisterCompleted != null)
                                                                        this.GenerateClientStockRegisterCompleted(this, new GenerateClientStockRegisterCompletedEventArgs(new object[] {
                                                                                        ___mReturn}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the DOS client master output and reports the Model.clsZipFile result plus the
        /// p_OutputType string through GetDosDirectClientMasterCompleted. The in-process call takes
        /// the out string last, while the client call takes it first.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void GetDosDirectClientMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Starts as the empty string rather than null. If
                                                      // the call throws before setting it, the handler
                                                      // sees an empty output type alongside the exception.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // tcFirmname is the last input, followed by the out
                                                              // string that receives the output type.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosDirectClientMaster(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname, 
                                                                                                                                                                  out p_OutputType
                                                              );
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // All fourteen inputs follow the out argument in the
                                                              // order of this method's own parameters.
                                                              ___mReturn = ___Client.GetDosDirectClientMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The output type is in slot 1 of the results array,
                                                      // after the Model.clsZipFile result.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.GetDosDirectClientMasterCompleted != null)
                                                                        this.GetDosDirectClientMasterCompleted(this, new GetDosDirectClientMasterCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the user report for a date range and reports the Model.clsZipFile result plus
        /// p_OutputType through WinReportUserCompleted. This is the same three-input, one-out
        /// pattern as the audit methods below.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void WinReportUserAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Stays the empty string if the call fails before
                                                      // setting it.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // In-process order: ChkDate, DtFrom and DtTo, then
                                                              // the out string.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).WinReportUser(ChkDate, DtFrom, DtTo, out p_OutputType
                                                              );
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // Client order: the out string first, then ChkDate,
                                                              // DtFrom and DtTo.
                                                              ___mReturn = ___Client.WinReportUser(out p_OutputType, ChkDate, DtFrom, DtTo);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The handler receives the result and the output
                                                      // type together, or null and the empty string
                                                      // together with the error.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.WinReportUserCompleted != null)
                                                                        this.WinReportUserCompleted(this, new WinReportUserCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the group audit report and reports the Model.clsZipFile result plus
        /// p_OutputType through WinReportGroupAuditCompleted. It has no inputs besides userState,
        /// and only the client branch makes a call.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void WinReportGroupAuditAsync(object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // When TwoTier is true no call is made, so this
                                                      // stays the empty string and the result stays null.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          // When TwoTier is true the try block is empty, and
                                                          // the Completed event still fires with a null
                                                          // result, an empty output type and no error.
                                                          if (!this.TwoTier) {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // The client's only parameter is the out string.
                                                              ___mReturn = ___Client.WinReportGroupAudit(out p_OutputType);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The event is posted on every call, so a handler
                                                      // always runs once per request in either mode.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.WinReportGroupAuditCompleted != null)
                                                                        this.WinReportGroupAuditCompleted(this, new WinReportGroupAuditCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the profile audit report for a date range and reports the Model.clsZipFile
        /// result plus p_OutputType through WinReportProfileAuditCompleted. Both branches are
        /// present, with the out string last in-process and first on the client.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void WinReportProfileAuditAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Starts as the empty string; the call sets it on
                                                      // success.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // The in-process service built from CurrentUserObj
                                                              // receives the three inputs and then the out string.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).WinReportProfileAudit(ChkDate, DtFrom, DtTo, out p_OutputType
                                                              );
                                                          } else {
                                                              // The client call puts the out argument before
                                                              // ChkDate, DtFrom and DtTo.
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              ___mReturn = ___Client.WinReportProfileAudit(out p_OutputType, ChkDate, DtFrom, DtTo);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // Slot 0 holds the result and slot 1 the output
                                                      // type, the same layout as the other audit events.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.WinReportProfileAuditCompleted != null)
                                                                        this.WinReportProfileAuditCompleted(this, new WinReportProfileAuditCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests profile details and reports the Model.clsZipFile result plus p_OutputType
        /// through WinRepoProfileDetailsCompleted. As with WinReportGroupAuditAsync, only the
        /// client branch makes a call.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void WinRepoProfileDetailsAsync(object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Stays the empty string whenever no call is made or
                                                      // the call fails before setting it.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          // With TwoTier true nothing runs, yet the event
                                                          // below still reports a null result and no error.
                                                          if (!this.TwoTier) {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              ___mReturn = ___Client.WinRepoProfileDetails(out p_OutputType);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // One callback is queued for every call, whether or
                                                      // not a request was actually made.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.WinRepoProfileDetailsCompleted != null)
                                                                        this.WinRepoProfileDetailsCompleted(this, new WinRepoProfileDetailsCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the user audit details for a date range and reports the Model.clsZipFile result
        /// plus p_OutputType through WinUserAuditRepDeatailsCompleted. Names are used as declared,
        /// including the spelling of the method and event.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void WinUserAuditRepDeatailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Starts as the empty string and reaches the handler
                                                      // unchanged if the call throws first.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // The three inputs come first and the out string
                                                              // last, as in the other in-process audit calls.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).WinUserAuditRepDeatails(ChkDate, DtFrom, DtTo, out p_OutputType
                                                              );
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // The client signature starts with the out string.
                                                              ___mReturn = ___Client.WinUserAuditRepDeatails(out p_OutputType, ChkDate, DtFrom, DtTo);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The event args take the result and the output type
                                                      // in that order.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.WinUserAuditRepDeatailsCompleted != null)
                                                                        this.WinUserAuditRepDeatailsCompleted(this, new WinUserAuditRepDeatailsCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
        
        /// <summary>
        /// Requests the group audit report for a date range and reports the Model.clsZipFile result
        /// plus p_OutputType through GroupAuditWinReportCompleted. Unlike WinReportGroupAuditAsync,
        /// it takes dates and calls in both TwoTier modes.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void GroupAuditWinReportAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
                new System.Threading.Thread(() => { 
                                                      Exception ___Exception = null;
                                                      Model.clsZipFile ___mReturn = null;
                                                      // Starts as the empty string, so a failed call
                                                      // delivers that value with the exception.
                                                      string p_OutputType = string.Empty; 

                                                      try {
                                                          if (this.TwoTier) {
                                                              // The in-process order is ChkDate, DtFrom, DtTo and
                                                              // then the out string.
                                                              ___mReturn = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GroupAuditWinReport(ChkDate, DtFrom, DtTo, out p_OutputType
                                                              );
                                                          } else {
                                                              MyServiceClient ___Client = ServiceFactory.CreateMyReportsClient();
                                                              // The client order is the out string and then
                                                              // ChkDate, DtFrom and DtTo.
                                                              ___mReturn = ___Client.GroupAuditWinReport(out p_OutputType, ChkDate, DtFrom, DtTo);
                                                          }
                                                      } catch (Exception ex) {
                                                               ___Exception = ex;
                                                      }
                                                      
                                                      // The callback runs on the UI thread and raises
                                                      // GroupAuditWinReportCompleted only when a handler
                                                      // is attached at that moment.
                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action( () => {
                                                                    if(this.GroupAuditWinReportCompleted != null)
                                                                        this.GroupAuditWinReportCompleted(this, new GroupAuditWinReportCompletedEventArgs(new object[] {
                                                                                        ___mReturn,
                                                                                        p_OutputType}, ___Exception, false, userState));
                                                      })); 
                                                  }).Start();
        }
    }
}
