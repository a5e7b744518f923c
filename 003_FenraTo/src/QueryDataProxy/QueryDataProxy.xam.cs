namespace FenraTo.QueryDataProxy {
    /// <remarks/>
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Runs the lookup on a thread-pool thread and raises getDelSharesClListCompleted on the UI
        /// thread. The call never throws to the caller; any failure comes back through the event
        /// args' Error. userState is handed back unchanged so the caller can match a completion to
        /// its request.
        /// </summary>
        public void getDelSharesClListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate, object userState) {
            // The whole body runs inside the work item. An exception escaping a thread-pool
            // delegate would end the process, so every failure in the lookup is caught below and
            // reported instead of rethrown.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                // Stays null on success. The event args carry it as Error, so handlers must check
                // it before reading the result.
                System.Exception _Exception = null;
                // Stays null if the lookup throws, so a failed call delivers a null result
                // together with the exception.
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier runs the business layer in this process with the current user.
                    // Otherwise the same query goes to the remote service, and both paths must
                    // return the same result type.
                    if (this.TwoTier) {
                        mResult = new BLL.bllDelSharesDemat(this.CurrentUserObj).getClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
                    }
                    else {
                        // A fresh service client is made on each call from the worker thread
                        // rather than reusing this instance. This instance's own async members
                        // would post back to the UI thread and re-enter this pattern.
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
                    }
                }
                catch (System.Exception ex) {
                    // Swallowed here and passed on through the Completed event. This is the only
                    // place a caller learns of the failure.
                    _Exception = ex;
                }
                // Completion is marshalled to the UI thread so handlers can touch WPF controls
                // directly. This needs a running WPF Application; if Application.Current is null,
                // this line throws on the pool thread, outside the try.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // The event is read at dispatch time, not when the call was started. A handler
                    // removed in between gets nothing, and with no subscriber the result is
                    // dropped.
                    if ((this.getDelSharesClListCompleted != null)) {
                        // The result sits at index 0 of the results array; the generated args
                        // class reads it from there. The cancelled flag is always false because
                        // these calls cannot be cancelled.
                        this.getDelSharesClListCompleted(this, new getDelSharesClListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. The criteria object goes to the business layer
        /// or the service as given.
        /// </summary>
        public void getDelSharesDematDosFileAsync(string Clientcodes, Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllDelSharesDemat(this.CurrentUserObj).getDelSharesDematDosFile(Clientcodes, objDelSharesDematCriteria);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDelSharesDematDosFile(Clientcodes, objDelSharesDematCriteria);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDelSharesDematDosFileCompleted != null)) {
                        this.getDelSharesDematDosFileCompleted(this, new getDelSharesDematDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. The local and remote calls take the same twenty
        /// filters in the same order, so adding or moving a parameter means changing both lines and
        /// the service contract together.
        /// </summary>
        public void getGlobalDelSharesDematAsync(int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, string tcProductFilter, System.DateTime tdMarketdate, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGlobalDeliveryShares(this.CurrentUserObj).getDelSharesDemat(tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, tcProductFilter, tdMarketdate);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getGlobalDelSharesDemat(tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, tcProductFilter, tdMarketdate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getGlobalDelSharesDematCompleted != null)) {
                        this.getGlobalDelSharesDematCompleted(this, new getGlobalDelSharesDematCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync, but it uses the global delivery-shares business
        /// class in two-tier mode.
        /// </summary>
        public void getGlobalDelSharesClListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGlobalDeliveryShares(this.CurrentUserObj).getClientList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getGlobalDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getGlobalDelSharesClListCompleted != null)) {
                        this.getGlobalDelSharesClListCompleted(this, new getGlobalDelSharesClListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. The local and remote calls differ by one
        /// trailing argument.
        /// </summary>
        public void getGlobalDelSharesDosFileAsync(string ClientCode, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The business-layer method takes one more string than the service
                        // operation. An empty string is passed here so both paths get the same
                        // filters.
                        string lcBlank = string.Empty;
                        mResult = new BLL.bllGlobalDeliveryShares(this.CurrentUserObj).getGlobalSharesDosFile(ClientCode, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, objUltimateStatusDeliveryCriteria, lcBlank);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getGlobalDelSharesDosFile(ClientCode, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, objUltimateStatusDeliveryCriteria);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getGlobalDelSharesDosFileCompleted != null)) {
                        this.getGlobalDelSharesDosFileCompleted(this, new getGlobalDelSharesDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Looks up a settlement date for an exchange, book type and settlement number. Completion
        /// is reported the same way as the other calls here.
        /// </summary>
        public void getSettleDateAsync(string tcExchange, string tcBooktype, int tnSettlement, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGlobalDeliveryShares(this.CurrentUserObj).getSettleDate(tcExchange, tcBooktype, tnSettlement);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getSettleDate(tcExchange, tcBooktype, tnSettlement);
                    }
                }
                catch (System.Exception ex) {
                    this._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getSettleDateCompleted != null)) {
                        this.getSettleDateCompleted(this, new getSettleDateCompletedEventArgs(new object[] {
                                    mResult}, this._Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Takes no filters. The list depends only on the current user in two-tier mode, or on what
        /// the service returns.
        /// </summary>
        public void getDematClientAsync(object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).getDematClient();
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDematClient();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDematClientCompleted != null)) {
                        this.getDematClientCompleted(this, new getDematClientCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. The report location and file name go through
        /// unchanged to whichever side builds the file.
        /// </summary>
        public void getDematHldgsDatfilesAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, string ReportLocation, string tcDigitalprovider, System.DateTime tdStartdate, System.DateTime tdEnddate, string DigitalFileName, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).getDematHldgsDatfiles(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend, ReportLocation, tcDigitalprovider, tdStartdate, tdEnddate, DigitalFileName);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDematHldgsDatfiles(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend, ReportLocation, tcDigitalprovider, tdStartdate, tdEnddate, DigitalFileName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDematHldgsDatfilesCompleted != null)) {
                        this.getDematHldgsDatfilesCompleted(this, new getDematHldgsDatfilesCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync, filtered by the main and sub strings.
        /// </summary>
        public void getDematClientListAsync(string tcMainstring, string tcSubstring, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).getDematClientList(tcMainstring, tcSubstring);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDematClientList(tcMainstring, tcSubstring);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDematClientListCompleted != null)) {
                        this.getDematClientListCompleted(this, new getDematClientListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. The ints tnIncludebeneficiary and
        /// tnEntireexchange are passed through as given.
        /// </summary>
        public void demattransactionAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).demattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.demattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.demattransactionCompleted != null)) {
                        this.demattransactionCompleted(this, new demattransactionCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Returns two values: the file result and an output type string. Both reach the handler in
        /// one results array.
        /// </summary>
        public void getDosdemattransactionAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts as an empty string, so a call that throws before setting it still
                // delivers a non-null output type at index 1.
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The business layer fills the output type through a ref parameter.
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).getDosdemattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, ref p_OutputType);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        // The service proxy returns the output type as an out parameter in the
                        // first position. The order differs from the local call, so the two lines
                        // are not interchangeable.
                        mResult = client.getDosdemattransaction(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDosdemattransactionCompleted != null)) {
                        // Index 0 is the file result and index 1 is the output type. The generated
                        // args class reads them by these positions, so the order must not change.
                        this.getDosdemattransactionCompleted(this, new getDosdemattransactionCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. Three date triples plus the angle selection go
        /// to the arbitrage summary.
        /// </summary>
        public void getArbitrageSummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllArbitrageSummary(this.CurrentUserObj).getArbitrageSummary(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getArbitrageSummary(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getArbitrageSummaryCompleted != null)) {
                        this.getArbitrageSummaryCompleted(this, new getArbitrageSummaryCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// The service operation is named getLastTradeDate, but two-tier mode calls the business
        /// method GetDates. The two names must be kept matched by hand.
        /// </summary>
        public void getLastTradeDateAsync(System.DateTime tdTransactiondate, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Two-tier mode maps to GetDates rather than a method of the same name as
                        // the service operation.
                        mResult = new BLL.bllArbitrageSummary(this.CurrentUserObj).GetDates(tdTransactiondate);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getLastTradeDate(tdTransactiondate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getLastTradeDateCompleted != null)) {
                        this.getLastTradeDateCompleted(this, new getLastTradeDateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same two-value shape as getDosdemattransactionAsync: the file result plus an output
        /// type, with ref locally and out first remotely.
        /// </summary>
        public void getDosArbitrageSmryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty until filled, so a failed call still delivers a non-null output type at
                // index 1.
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllArbitrageSummary(this.CurrentUserObj).getDosArbitrageSmry(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDosArbitrageSmry(out p_OutputType, tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDosArbitrageSmryCompleted != null)) {
                        // Index 0 is the file result and index 1 is the output type, in the order
                        // the args class expects.
                        this.getDosArbitrageSmryCompleted(this, new getDosArbitrageSmryCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync, keyed only by lcOption.
        /// </summary>
        public void getDetailsForExciseAsync(string lcOption, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLExciseTaxPayable(this.CurrentUserObj).getDetailsForExcise(lcOption);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDetailsForExcise(lcOption);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDetailsForExciseCompleted != null)) {
                        this.getDetailsForExciseCompleted(this, new getDetailsForExciseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as getDelSharesClListAsync. The turnover criteria object goes to either
        /// side as given.
        /// </summary>
        public void getClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTurnoverdetails(this.CurrentUserObj).getClientTurnplusbrok(_Turnover);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getClientTurnplusbrok(_Turnover);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getClientTurnplusbrokCompleted != null)) {
                        this.getClientTurnplusbrokCompleted(this, new getClientTurnplusbrokCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
    }
}
