/*
 * Runs each report, mail, or lookup operation of the reports client in the background and reports
 * its outcome through the matching Completed event instead of a return value. Every method starts
 * a task that picks one of two paths. When TwoTier is true, it builds a business-layer object with
 * CurrentUserObj and calls it in this process. Otherwise it asks ServiceFactory for a new
 * MainReportsServiceClient and makes the synchronous service call. Any exception is caught and
 * stored, and the outcome is queued to the WPF application dispatcher. There the event is raised
 * with the results packed into an object array, the error, a cancelled flag of false, and the
 * caller's userState, so concurrent calls can only be told apart by userState.
 */
namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Returns at once while the mail is sent on a background task. There is no result, so
        /// completion uses plain AsyncCompletedEventArgs, and a handler learns of success only from
        /// Error being null.
        /// </summary>
        public void SendEmailAsync(Model.EmailParameter _EmailParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null on success. It is the only way a failure reaches the caller, because
                // the started task is never awaited or observed.
                System.Exception error = null;
                
                try {
                    // In two-tier mode the business layer runs in this process with the current
                    // user object. Otherwise the same parameter object travels through the
                    // service. Both branches take the same input, so the event means the same
                    // thing either way.
                    if (this.TwoTier == true)
                    {
                        BLL.bllSMS objbllSMS = new BLL.bllSMS(this.CurrentUserObj);
                        objbllSMS.SendEmailBll(_EmailParam);
                    }
                    else
                    {
                        // Each call creates its own proxy rather than reusing this instance. The
                        // blocking service call therefore ties up only the background thread,
                        // never the caller's thread.
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        client.SendEmail(_EmailParam);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                // BeginInvoke queues the handler call onto the application's dispatcher thread, so
                // handlers may touch UI elements. The background thread does not wait for the
                // handlers to run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscription is checked when the queued delegate runs on the UI thread,
                    // not when the call started. A handler attached in between still receives the
                    // event, and one removed in between does not.
                    if ((this.SendEmailCompleted != null)) {
                        this.SendEmailCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Fetches a report name as a string. Both filter objects are forwarded in the same order
        /// to bllFinanceScreen in two-tier mode and to the service otherwise.
        /// </summary>
        public void GetFinancialReportNameAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                // Remains null if either call throws, so handlers should check Error before
                // reading the name from the args.
                string result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllFinanceScreen objbllFinanceScreen = new BLL.bllFinanceScreen(this.CurrentUserObj);
                        result = objbllFinanceScreen.GetFinancialReportNameBll(objFinanceFilterCriteria, objFinanceGridCriteria);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.GetFinancialReportName(objFinanceFilterCriteria, objFinanceGridCriteria);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetFinancialReportNameCompleted != null)) {
                        // The single result goes into a one-element array at index 0. The
                        // cancelled flag is always false because no path here cancels the work.
                        this.GetFinancialReportNameCompleted(this, new GetFinancialReportNameCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Produces a clsZipFile from a client code and two filter objects. These are passed
        /// unchanged, in the same order, to bllConfirmStatement or to the service method of the
        /// same name.
        /// </summary>
        public void getConfirmStatementDosFileAsync(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, Model.ConfirmStateFilterCriteria objConfirmStateFilterCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                // Still null when the call throws, so a handler that reads the zip without
                // checking Error gets null.
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllConfirmStatement objConfirmStatement = new BLL.bllConfirmStatement(this.CurrentUserObj);
                        result = objConfirmStatement.getConfirmStatementDosFile(ClientCode, objNotionalPrfLossFilterCriteria, objConfirmStateFilterCriteria);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getConfirmStatementDosFile(ClientCode, objNotionalPrfLossFilterCriteria, objConfirmStateFilterCriteria);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getConfirmStatementDosFileCompleted != null)) {
                        this.getConfirmStatementDosFileCompleted(this, new getConfirmStatementDosFileCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Gets a confirmation report name. In two-tier mode the work goes to
        /// bllNotionalProfitLossDer, so the filter object is shared with that business class rather
        /// than one named for confirmations.
        /// </summary>
        public void GetConfirmReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                // Null on failure, matching the other string-returning method in this class.
                string result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllNotionalProfitLossDer objNotionalProfitLossDer = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj);
                        result = objNotionalProfitLossDer.GetConfirmReportNameBll(objNotionalProfitLoss);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.GetConfirmReportName(objNotionalProfitLoss);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetConfirmReportNameCompleted != null)) {
                        this.GetConfirmReportNameCompleted(this, new GetConfirmReportNameCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Takes eighteen inputs and, besides the zip result, yields five extra values through out
        /// parameters: debit total, credit total, net total text, book type name and settlement
        /// date. All six reach the handler through the event args.
        /// </summary>
        public void getoleBilldisplayAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, int tnIgnoreexchange, bool tlJustdownload, bool tlFullscripname, string tcClientcode, string tcOperationtype, string tcFirmValue, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                // default(int) is 0 and converts implicitly to 0.0 for the double. These starting
                // values are what the event carries if the call throws before assigning them.
                double BillZoomTotalDr = default(int);
                double BillZoomTotalCr = default(int);
                // The net total travels as text, not as a number like the debit and credit totals,
                // and starts empty.
                string BillZoomTotalNet = string.Empty;
                string BookTypeName = string.Empty;
                // Starts as today's date at midnight. After a failed call the event still reports
                // a plausible date, so handlers must rely on Error, not on this value.
                System.DateTime SettlementDate = System.DateTime.Today;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllClientBillZoom objbllClientBillZoom = new BLL.bllClientBillZoom(this.CurrentUserObj);
                        // The business layer takes the out parameters after all eighteen inputs.
                        // Out arguments are passed by reference, so any value assigned before an
                        // exception stays in these locals and is still sent to the handler.
                        result = objbllClientBillZoom.Olebilldisplay(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tnIgnoreexchange, tlJustdownload, tlFullscripname, tcClientcode, tcOperationtype, tcFirmValue, out BillZoomTotalDr, out BillZoomTotalCr, out BillZoomTotalNet, out BookTypeName, out SettlementDate);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // The service proxy takes the five out parameters first and the inputs
                        // after. When adding or reordering a parameter, update both calls, each in
                        // its own order.
                        result = client.getoleBilldisplay(out BillZoomTotalDr, out BillZoomTotalCr, out BillZoomTotalNet, out BookTypeName, out SettlementDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tnIgnoreexchange, tlJustdownload, tlFullscripname, tcClientcode, tcOperationtype, tcFirmValue);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getoleBilldisplayCompleted != null)) {
                        // Slot 0 holds the zip result. Slots 1 to 5 hold debit total, credit
                        // total, net text, book type name and settlement date, in that order, and
                        // the event args receive them only by position.
                        this.getoleBilldisplayCompleted(this, new getoleBilldisplayCompletedEventArgs(new object[] {
                                            result,
                                            BillZoomTotalDr,
                                            BillZoomTotalCr,
                                            BillZoomTotalNet,
                                            BookTypeName,
                                            SettlementDate}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Loads a client list for a filter string. The operation has different names per tier:
        /// ClientList on bllStockReg, ClientListDet on the service.
        /// </summary>
        public void ClientListDetAsync(string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                // Null unless the chosen call returns normally, which is what the handler sees at
                // index 0 on failure.
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllStockReg objbllStockReg = new BLL.bllStockReg(this.CurrentUserObj);
                        result = objbllStockReg.ClientList(lcFilter);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.ClientListDet(lcFilter);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ClientListDetCompleted != null)) {
                        this.ClientListDetCompleted(this, new ClientListDetCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Takes no input besides userState, so every call requests the same data. Concurrent calls
        /// can be told apart only by the userState each one passed.
        /// </summary>
        public void DPIDMasterDetAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllStockReg objbllStockReg = new BLL.bllStockReg(this.CurrentUserObj);
                        // In two-tier mode this maps to DPIDMaster on bllStockReg, while the
                        // service path uses DPIDMasterDet.
                        result = objbllStockReg.DPIDMaster();
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.DPIDMasterDet();
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.DPIDMasterDetCompleted != null)) {
                        this.DPIDMasterDetCompleted(this, new DPIDMasterDetCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Loads branch master data with no filter. In two-tier mode it shares bllStockReg with the
        /// client list, DP ID and stock register methods, though each call builds its own instance.
        /// </summary>
        public void BranchMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllStockReg objbllStockReg = new BLL.bllStockReg(this.CurrentUserObj);
                        result = objbllStockReg.BranchMaster();
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.BranchMaster();
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.BranchMasterCompleted != null)) {
                        this.BranchMasterCompleted(this, new BranchMasterCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Loads stock register data with no inputs. In two-tier mode it calls StockRegister on
        /// bllStockReg; the service method is named StockRegLoadData.
        /// </summary>
        public void StockRegLoadDataAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllStockReg objbllStockReg = new BLL.bllStockReg(this.CurrentUserObj);
                        // A new bllStockReg is created per call with the current user object, so
                        // nothing is cached between successive loads.
                        result = objbllStockReg.StockRegister();
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.StockRegLoadData();
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.StockRegLoadDataCompleted != null)) {
                        this.StockRegLoadDataCompleted(this, new StockRegLoadDataCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Sends a POA stock-in-transit object and gets back a zip result plus a boolean through an
        /// out parameter. Both are delivered to the handler.
        /// </summary>
        public void SetPOATransitAsync(Model.POAStockinTransit poaStockintransit, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                // False unless the call assigns it. After an exception raised before assignment,
                // the handler sees false in slot 1 even though nothing was set.
                bool POAinTransitValue = false;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllPOABeneficiaryStock objPOABeneficiaryStock = new BLL.bllPOABeneficiaryStock(this.CurrentUserObj);
                        // The business method is setPOAStockinTransit, with the out flag last.
                        result = objPOABeneficiaryStock.setPOAStockinTransit(poaStockintransit, out POAinTransitValue);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // The service proxy takes the out flag first and the transit object
                        // second.
                        result = client.SetPOATransit(out POAinTransitValue, poaStockintransit);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SetPOATransitCompleted != null)) {
                        // Slot 0 is the zip result and slot 1 is the boolean flag, in that order.
                        this.SetPOATransitCompleted(this, new SetPOATransitCompletedEventArgs(new object[] {
                                            result,
                                            POAinTransitValue}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Builds basket data from an exchange group value, a client filter and a transaction date.
        /// All three go in the same order to bllTransactionBook.Basket or to the service.
        /// </summary>
        public void BasketAsync(string tcExchgroupvallan, string tcClientfilter, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                // Null on failure, as with every zip-returning method here.
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        result = objTransactionBook.Basket(tcExchgroupvallan, tcClientfilter, tdTransactiondate);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.Basket(tcExchgroupvallan, tcClientfilter, tdTransactiondate);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.BasketCompleted != null)) {
                        this.BasketCompleted(this, new BasketCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Both tcFilename and tcfilename are forwarded as separate arguments, in the positions
        /// shown. The output type comes back through an out parameter and reaches the handler
        /// alongside the zip.
        /// </summary>
        public void getDosBasketAsync(string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                // Starts empty, so after an exception raised before assignment the handler sees an
                // empty output type in slot 1.
                string p_OutputType = string.Empty;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // The business layer expects the output-type out parameter last, after
                        // OptionType.
                        result = objTransactionBook.getDosBasket(tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename, OptionType, out p_OutputType);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // The service proxy expects the same out parameter first, ahead of all
                        // inputs.
                        result = client.getDosBasket(out p_OutputType, tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosBasketCompleted != null)) {
                        this.getDosBasketCompleted(this, new getDosBasketCompletedEventArgs(new object[] {
                                            result,
                                            p_OutputType}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Fetches transaction details for one date and an option type string. The two inputs are
        /// forwarded unchanged to either tier.
        /// </summary>
        public void getTransactionDetailsAsync(System.DateTime tdTransactiondate, string Optiontyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // bllTransactionBook is shared by this and the basket, sauda register,
                        // demat register and brokerage methods, but each call constructs its own
                        // instance.
                        result = objTransactionBook.getTransactionDetails(tdTransactiondate, Optiontyp);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getTransactionDetails(tdTransactiondate, Optiontyp);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getTransactionDetailsCompleted != null)) {
                        this.getTransactionDetailsCompleted(this, new getTransactionDetailsCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Forwards fourteen inputs, ending with the _SauRegParam object, in the same order to both
        /// tiers. Unlike the Dos variant, there is no out parameter, so only the zip result reaches
        /// the handler.
        /// </summary>
        public void getSaudaregisterRefreshAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string Option, int tnZeroBrokerage, System.DateTime DtStartDate, System.DateTime DtEndDate, bool tlIgnoreDate, int tcselection, int tnIgnoreLMS, int tnIgnoreNRI, int tnIgnoreSEBIMTF, Model.SauRegParam _SauRegParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // Date range checks tied to tlIgnoreDate and the ignore flags are not
                        // applied here. Whatever values the caller passes reach the business layer
                        // or service as they are.
                        result = objTransactionBook.getSaudaregisterRefresh(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, Option, tnZeroBrokerage, DtStartDate, DtEndDate, tlIgnoreDate, tcselection, tnIgnoreLMS, tnIgnoreNRI, tnIgnoreSEBIMTF, _SauRegParam);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getSaudaregisterRefresh(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, Option, tnZeroBrokerage, DtStartDate, DtEndDate, tlIgnoreDate, tcselection, tnIgnoreLMS, tnIgnoreNRI, tnIgnoreSEBIMTF, _SauRegParam);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSaudaregisterRefreshCompleted != null)) {
                        this.getSaudaregisterRefreshCompleted(this, new getSaudaregisterRefreshCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Loads demat register data for settlement, transaction type, date range, scrip and client
        /// filters. IsZoom is passed as the last input in both tiers.
        /// </summary>
        public void getDematregisterAsync(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcScripfilter, string tcClientfilter, bool IsZoom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // The seven inputs appear in the same order for the business layer and the
                        // service, so only the target differs between the branches.
                        result = objTransactionBook.getDematregister(tcSettlementfilter, tcTransactiontype, tdStartdate, tdEnddate, tcScripfilter, tcClientfilter, IsZoom);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getDematregister(tcSettlementfilter, tcTransactiontype, tdStartdate, tdEnddate, tcScripfilter, tcClientfilter, IsZoom);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDematregisterCompleted != null)) {
                        this.getDematregisterCompleted(this, new getDematregisterCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Takes twelve inputs and returns a zip result plus an output type through an out
        /// parameter. The output type is delivered in slot 1 of the event args.
        /// </summary>
        public void getDosDematregisterAsync(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                // Empty unless the call assigns it before returning or throwing.
                string p_OutputType = string.Empty;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // The business layer takes p_OutputType after IsZoom, at the end.
                        result = objTransactionBook.getDosDematregister(tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, tcClientfilter, IsZoom, out p_OutputType);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // The service proxy takes p_OutputType first. The remaining twelve inputs
                        // keep the business layer's order.
                        result = client.getDosDematregister(out p_OutputType, tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, tcClientfilter, IsZoom);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosDematregisterCompleted != null)) {
                        this.getDosDematregisterCompleted(this, new getDosDematregisterCompletedEventArgs(new object[] {
                                            result,
                                            p_OutputType}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Passes a list of settlement masters plus a start date, an angle selection and a
        /// transaction type. The list is read on the background thread in either mode, so the
        /// caller should leave it unchanged until the Completed event fires.
        /// </summary>
        public void getBrokerageAsync(System.Collections.Generic.List<Model.getSettlementMaster> _Settlement, System.DateTime tdStartdate, int tnAngleselection, string tcTransactiontype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // In two-tier mode the caller's own list instance reaches the business
                        // layer. Over the service, WCF serializes it on this background thread.
                        result = objTransactionBook.getBrokerage(_Settlement, tdStartdate, tnAngleselection, tcTransactiontype);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getBrokerage(_Settlement, tdStartdate, tnAngleselection, tcTransactiontype);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBrokerageCompleted != null)) {
                        this.getBrokerageCompleted(this, new getBrokerageCompletedEventArgs(new object[] {
                                            result}, error, false, userState));
                    }}));
            });
        }
        
        /// <summary>
        /// Takes twelve inputs and returns a zip result plus an output type. Compared with the
        /// refresh method, it adds export settings (file type, copies, file name, option type) and
        /// an only-error flag.
        /// </summary>
        public void getDosSaudaregisterAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                // Empty if no call assigns it, which is what slot 1 then carries.
                string p_OutputType = string.Empty;
                
                try {
                    if (this.TwoTier == true)
                    {
                        BLL.bllTransactionBook objTransactionBook = new BLL.bllTransactionBook(this.CurrentUserObj);
                        // Here tnOnlyError comes after the out parameter, at the very end, not
                        // next to tnZeroBrokerage. Keep this position when editing the call.
                        result = objTransactionBook.getDosSaudaregister(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, out p_OutputType, tnOnlyError);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // The service proxy puts the out parameter first and tnOnlyError last
                        // among the inputs, so the two calls list the same values in different
                        // orders.
                        result = client.getDosSaudaregister(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, tnOnlyError);
                    }
                } catch (System.Exception ex) {
                    error = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosSaudaregisterCompleted != null)) {
                        // Slot 0 is the zip result and slot 1 is the output type, matching the
                        // other methods that yield an output type.
                        this.getDosSaudaregisterCompleted(this, new getDosSaudaregisterCompletedEventArgs(new object[] {
                                            result,
                                            p_OutputType}, error, false, userState));
                    }}));
            });
        }
    }
}
