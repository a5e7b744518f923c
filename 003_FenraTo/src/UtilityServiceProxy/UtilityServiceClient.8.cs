namespace FenraTo.UtilityServiceProxy {
    using System;
    using System.Collections.Generic;
    using System.Xml.Serialization;
    using Model;

    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        /// <summary>
        /// The parameter object is serialized on the background task. Avoid changing it until
        /// FtderivativespositionCompleted fires.
        /// </summary>
        public void FtderivativespositionAsync(Model.FTPositionExportParam vParam, object userState = null) {
            // Every Async method here follows one pattern. The blocking service call runs on a
            // thread-pool task, so the caller returns at once and gets no Task to await or cancel.
            // The result arrives only through the matching Completed event.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // This call blocks a pool thread until the service replies or the binding
                    // times out. Several Async calls started together run concurrently against the
                    // same client channel.
                    object state = base.Channel.Ftderivativesposition(vParam) ;
                    // If nothing subscribes before the call finishes, the result is dropped.
                    // Subscribe before starting the call, not in the callback of another call.
                    if ((this.FtderivativespositionCompleted != null)) {
                        // The Completed event is raised on the thread-pool thread, not the WPF
                        // dispatcher thread. A handler that touches controls or bound collections
                        // must marshal through the Dispatcher first.
                        this.FtderivativespositionCompleted(this, new FtderivativespositionCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getExchangeDetailsAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // tcOptionType is forwarded unchanged to getExchangeDetails.
                    object state = base.Channel.getExchangeDetails(tcOptionType) ;
                    if ((this.getExchangeDetailsCompleted != null)) {
                        this.getExchangeDetailsCompleted(this, new getExchangeDetailsCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getClientMasterExportGridDataAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The file name is passed as given, with no check that the path exists on the
                    // client.
                    object state = base.Channel.getClientMasterExportGridData(fileName) ;
                    if ((this.getClientMasterExportGridDataCompleted != null)) {
                        this.getClientMasterExportGridDataCompleted(this, new getClientMasterExportGridDataCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// The parameter object is read on the worker thread, so it must stay unchanged until
        /// ClientexportCompleted fires.
        /// </summary>
        public void ClientexportAsync(Model.ClientExportParam vParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.Clientexport(vParam) ;
                    if ((this.ClientexportCompleted != null)) {
                        this.ClientexportCompleted(this, new ClientexportCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// Parameterless lookups like this one follow the same pattern. The result arrives as the
        /// single element at index 0 of the event's results, raised off the UI thread.
        /// </summary>
        public void getFirmMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getFirmMaster() ;
                    if ((this.getFirmMasterCompleted != null)) {
                        this.getFirmMasterCompleted(this, new getFirmMasterCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void LienPayinPayoutDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.LienPayinPayoutDetails() ;
                    if ((this.LienPayinPayoutDetailsCompleted != null)) {
                        this.LienPayinPayoutDetailsCompleted(this, new LienPayinPayoutDetailsCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// This signature must stay in step with the contract method Asianlien. Adding, removing or
        /// reordering a parameter here without the same change on the channel call below, or the
        /// reverse, breaks the call or silently swaps values.
        /// </summary>
        public void AsianlienAsync(string tcClientcode, System.DateTime tdFinancestartdate, System.DateTime tdFinanceenddate, System.DateTime tdProjstartdate, System.DateTime tdProjenddate, System.DateTime tdProj1startdate, System.DateTime tdProj1enddate, int tnEntirecompanies, int tnIgnorecredit, string tcBankcode, string tcFilepath, string tcBankformat, System.DateTime tdTodaydate, string tcPayseries, string tcExchangecode, string tcPaymentline1, string tcPaymentline2, string tcPaymentline3, string tcPaymentline4, System.DateTime tdVoucherdate, string tcCashbankcode, string tcTransferbankacctno, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcCompanybankacctno, string tcLoginname, string tcLoginpassword, string tcServername, string tcDatabasename, string tcRecseries, string tcLienfile, string tcBankBranchcode, int tnIgnoremarginac, string tcFirmFilter, string tcIpaddress, string tcPortnumber, int tnLientodebit, bool tlISO8583, string tcMarkLienFile, bool lbBob, bool lbCanara, int tnPurpose, int tnPickupentirelien, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The arguments are passed by position, and many neighbouring parameters share
                    // a type: runs of DateTime, string and int. Reordering them against the
                    // service contract still compiles but sends values to the wrong fields, so
                    // keep this order identical to the contract signature.
                    object state = base.Channel.Asianlien(tcClientcode, tdFinancestartdate, tdFinanceenddate, tdProjstartdate, tdProjenddate, tdProj1startdate, tdProj1enddate, tnEntirecompanies, tnIgnorecredit, tcBankcode, tcFilepath, tcBankformat, tdTodaydate, tcPayseries, tcExchangecode, tcPaymentline1, tcPaymentline2, tcPaymentline3, tcPaymentline4, tdVoucherdate, tcCashbankcode, tcTransferbankacctno, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcCompanybankacctno, tcLoginname, tcLoginpassword, tcServername, tcDatabasename, tcRecseries, tcLienfile, tcBankBranchcode, tnIgnoremarginac, tcFirmFilter, tcIpaddress, tcPortnumber, tnLientodebit, tlISO8583, tcMarkLienFile, lbBob, lbCanara, tnPurpose, tnPickupentirelien) ;
                    if ((this.AsianlienCompleted != null)) {
                        this.AsianlienCompleted(this, new AsianlienCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void SaveLienGridValueAsync(System.Collections.Generic.List<Model.LienPayinPayoutSC> loParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The list is serialized when the channel call runs on the background task,
                    // not when SaveLienGridValueAsync is called. Editing the bound grid collection
                    // in the meantime can change what is sent, or throw during enumeration; that
                    // exception is then shown as a message box.
                    object state = base.Channel.SaveLienGridValue(loParam) ;
                    if ((this.SaveLienGridValueCompleted != null)) {
                        this.SaveLienGridValueCompleted(this, new SaveLienGridValueCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void HrrtlienAsync(string tcSegmenttype, System.DateTime tdFinancedate, System.DateTime tdTodaydate, string tcExchangecode, System.DateTime tdVoucherdate, string tcCashbankcode, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcRecseries, int tnLientodebit, System.DateTime tdFinanceplusonedate, int tnPurpose, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The Hrrtlien arguments go in the same positional order as the method
                    // signature. Several string receipt lines and several dates sit next to each
                    // other, so a swap would not be caught at compile time.
                    object state = base.Channel.Hrrtlien(tcSegmenttype, tdFinancedate, tdTodaydate, tcExchangecode, tdVoucherdate, tcCashbankcode, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcRecseries, tnLientodebit, tdFinanceplusonedate, tnPurpose) ;
                    if ((this.HrrtlienCompleted != null)) {
                        this.HrrtlienCompleted(this, new HrrtlienCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getDeletDayDataAsync(string Firmnumber, string tcFormoption, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The start and end dates are sent as given, with no check on their order.
                    object state = base.Channel.getDeletDayData(Firmnumber, tcFormoption, tdStartdate, tdEnddate) ;
                    if ((this.getDeletDayDataCompleted != null)) {
                        this.getDeletDayDataCompleted(this, new getDeletDayDataCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void ExProcDelDayDataAsync(System.Collections.Generic.List<Model.tblDeleteDay> vDelDemaEntyExParm, System.DateTime tdStartDate, string TerminalNo, string TranType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The list of rows is read when the task runs. Keep it unchanged until
                    // ExProcDelDayDataCompleted fires.
                    object state = base.Channel.ExProcDelDayData(vDelDemaEntyExParm, tdStartDate, TerminalNo, TranType) ;
                    if ((this.ExProcDelDayDataCompleted != null)) {
                        this.ExProcDelDayDataCompleted(this, new ExProcDelDayDataCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getDelDematDetailAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The ints and strings are passed by position. Keep this order identical to
                    // the contract's getDelDematDetail.
                    object state = base.Channel.getDelDematDetail(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate) ;
                    if ((this.getDelDematDetailCompleted != null)) {
                        this.getDelDematDetailCompleted(this, new getDelDematDetailCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void OpPayDateAsync(string Firmnumber, string exchangecode, string Gcode, string Spinedit, string finansYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // All five values are strings, so a swap in order compiles silently. Keep the
                    // order matching OpPayDate.
                    object state = base.Channel.OpPayDate(Firmnumber, exchangecode, Gcode, Spinedit, finansYear) ;
                    if ((this.OpPayDateCompleted != null)) {
                        this.OpPayDateCompleted(this, new OpPayDateCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void ExProcDelDemEntryAsync(System.Collections.Generic.List<Model.getSettlementMaster> _listselected, string tctransaction, System.DateTime tdTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The selected settlement list is read on the background task, so it must not
                    // be modified until ExProcDelDemEntryCompleted fires.
                    object state = base.Channel.ExProcDelDemEntry(_listselected, tctransaction, tdTransactionDate) ;
                    if ((this.ExProcDelDemEntryCompleted != null)) {
                        this.ExProcDelDemEntryCompleted(this, new ExProcDelDemEntryCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getFtOdinMarginDetailsAsync(int ctclSoftware, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // ctclSoftware is forwarded unchanged, and its allowed values are set by the
                    // service.
                    object state = base.Channel.getFtOdinMarginDetails(ctclSoftware) ;
                    if ((this.getFtOdinMarginDetailsCompleted != null)) {
                        this.getFtOdinMarginDetailsCompleted(this, new getFtOdinMarginDetailsCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }

        public void getOdinMarginUploadExportAsync(string fileName, string loadedForm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // Both strings are forwarded in this order, with no validation on the client.
                    object state = base.Channel.getOdinMarginUploadExport(fileName, loadedForm) ;
                    if ((this.getOdinMarginUploadExportCompleted != null)) {
                        this.getOdinMarginUploadExportCompleted(this, new getOdinMarginUploadExportCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getOdinGridDataAsync(System.Collections.Generic.List<string> fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // Each string in the list is passed as one file name. An empty list is still
                    // sent and the service decides the result.
                    object state = base.Channel.getOdinGridData(fileName) ;
                    if ((this.getOdinGridDataCompleted != null)) {
                        this.getOdinGridDataCompleted(this, new getOdinGridDataCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getExchDPC9Async(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // Only the transaction date is sent, including its time part as the caller
                    // sets it.
                    object state = base.Channel.getExchDPC9(tdTransactiondate) ;
                    if ((this.getExchDPC9Completed != null)) {
                        this.getExchDPC9Completed(this, new getExchDPC9CompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void GetDPc9convertAsync(string tcExhange, string tcBooktypecode, int tnSettlement, string tcDp9file, System.DateTime tdStarddt, System.DateTime tdEnddate, string tcBooktype, string tcCDSLBooktype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The eight arguments mix strings, an int and two dates. Their positional
                    // order must match GetDPc9convert on the contract.
                    object state = base.Channel.GetDPc9convert(tcExhange, tcBooktypecode, tnSettlement, tcDp9file, tdStarddt, tdEnddate, tcBooktype, tcCDSLBooktype) ;
                    if ((this.GetDPc9convertCompleted != null)) {
                        this.GetDPc9convertCompleted(this, new GetDPc9convertCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
           
        }
        
        public void Getdpc9fileAsync(System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The conversion list is serialized on the worker thread. Leave it unchanged
                    // until Getdpc9fileCompleted is raised.
                    object state = base.Channel.Getdpc9file(mlistdpc9) ;
                    if ((this.Getdpc9fileCompleted != null)) {
                        this.Getdpc9fileCompleted(this, new Getdpc9fileCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void GetExchBooktypeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.GetExchBooktype() ;
                    if ((this.GetExchBooktypeCompleted != null)) {
                        this.GetExchBooktypeCompleted(this, new GetExchBooktypeCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void GetsetupparamAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.Getsetupparam() ;
                    if ((this.GetsetupparamCompleted != null)) {
                        this.GetsetupparamCompleted(this, new GetsetupparamCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void GetMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.GetMasterDetails() ;
                    if ((this.GetMasterDetailsCompleted != null)) {
                        this.GetMasterDetailsCompleted(this, new GetMasterDetailsCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getFTDelMastExportAsync(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The many int arguments here are passed straight through with no range check
                    // on the client. Whatever values the service treats as valid for each flag
                    // apply, and the order must match the contract exactly.
                    object state = base.Channel.getFTDelMastExport(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter) ;
                    if ((this.getFTDelMastExportCompleted != null)) {
                        this.getFTDelMastExportCompleted(this, new getFTDelMastExportCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getRelFTDelMastExportAsync(System.DateTime tdTransactiondate, string tcFilepath, string tcFilename, string tcFirmfilter, int tnSurvFlag, int tnSurvOnoff, string Optiontyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // tnSurvFlag and tnSurvOnoff are adjacent ints. Swapping them compiles, so
                    // keep the order matching the contract.
                    object state = base.Channel.getRelFTDelMastExport(tdTransactiondate, tcFilepath, tcFilename, tcFirmfilter, tnSurvFlag, tnSurvOnoff, Optiontyp) ;
                    if ((this.getRelFTDelMastExportCompleted != null)) {
                        this.getRelFTDelMastExportCompleted(this, new getRelFTDelMastExportCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void SelectInvestorSegmentAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.SelectInvestorSegment() ;
                    if ((this.SelectInvestorSegmentCompleted != null)) {
                        this.SelectInvestorSegmentCompleted(this, new SelectInvestorSegmentCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void UpExportToDORLELIOAsync(string InvestorGroup, string Exchange, string Segment, string FromDate, string ToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The dates go to the service as strings. Their format is whatever the caller
                    // builds, with no parsing or validation here.
                    object state = base.Channel.UpExportToDORLELIO(InvestorGroup, Exchange, Segment, FromDate, ToDate) ;
                    if ((this.UpExportToDORLELIOCompleted != null)) {
                        this.UpExportToDORLELIOCompleted(this, new UpExportToDORLELIOCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        public void UpExportFinacleAsync(string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // TranDate and ExpTranDate are strings, so the caller owns the date format.
                    // The two ignore flags are also strings, not booleans.
                    object state = base.Channel.UpExportFinacle(Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
                    if ((this.UpExportFinacleCompleted != null))
                    {
                        this.UpExportFinacleCompleted(this, new UpExportFinacleCompletedEventArgs(new object[] {
                ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }

        public void ImportFinacleresponceAsync(string tcDebitfile, string tcCreditfile, string tcRecSeriescode, string tcPayseriescode, string tcExchange, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // The debit and credit file names are adjacent strings, as are the two series
                    // codes. The order must match ImportFinacleresponce.
                    object state = base.Channel.ImportFinacleresponce(tcDebitfile, tcCreditfile, tcRecSeriescode, tcPayseriescode, tcExchange);
                    if ((this.ImportFinacleresponceCompleted != null))
                    {
                        this.ImportFinacleresponceCompleted(this, new ImportFinacleresponceCompletedEventArgs(new object[] {
                ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }

        public void InsertFinacleresimprecordAsync(string tcFilename, bool tlInsert, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // tlInsert is forwarded as given, and the client does not interpret it.
                    object state = base.Channel.InsertFinacleresimprecord(tcFilename, tlInsert);
                    if ((this.InsertFinacleresimprecordCompleted != null))
                    {
                        this.InsertFinacleresimprecordCompleted(this, new InsertFinacleresimprecordCompletedEventArgs(new object[] {
                ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }

        public void UpdateBorrowedFundAsync(double tnBorrowFund, System.DateTime tdTranDate, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // tnBorrowFund is a double, so a fractional amount is sent as-is without
                    // rounding.
                    object state = base.Channel.UpdateBorrowedFund(tnBorrowFund, tdTranDate);
                    if ((this.UpdateBorrowedFundCompleted != null))
                    {
                        this.UpdateBorrowedFundCompleted(this, new UpdateBorrowedFundCompletedEventArgs(new object[] {
                        ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }

        public void UpGetFinacleAsync(string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // This takes the same parameters in the same order as UpExportFinacleAsync.
                    // Keep both in step if the contract changes either one.
                    object state = base.Channel.UpGetFinacle(Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
                    if ((this.UpGetFinacleCompleted != null))
                    {
                        this.UpGetFinacleCompleted(this, new UpGetFinacleCompletedEventArgs(new object[] {
                ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        public void GetBorrowedFundAsync(System.DateTime tdTranDate, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // The result arrives on a pool thread. Copy it to any bound property through
                    // the Dispatcher.
                    object state = base.Channel.GetBorrowedFund(tdTranDate);
                    if ((this.GetBorrowedFundCompleted != null))
                    {
                        this.GetBorrowedFundCompleted(this, new GetBorrowedFundCompletedEventArgs(new object[] {
                        ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }

        public void getBankmasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getBankmaster() ;
                    if ((this.getBankmasterCompleted != null)) {
                        this.getBankmasterCompleted(this, new getBankmasterCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void DeleteBankRecoAsync(bool tlCMS, string FirmNumber, string Oowncode, string TransactionType, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // tlCMS and the date range go to the service unchanged, and the client does
                    // not check the range.
                    object state = base.Channel.DeleteBankReco(tlCMS, FirmNumber, Oowncode, TransactionType, StartDate, EndDate) ;
                    if ((this.DeleteBankRecoCompleted != null)) {
                        this.DeleteBankRecoCompleted(this, new DeleteBankRecoCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        public void ProductwiseledbalAsync(System.DateTime tdstartdate, System.DateTime tdEnddate, string tcClientcode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                    // The dates and client code are forwarded with no validation.
                    object state = base.Channel.Productwiseledbal(tdstartdate, tdEnddate, tcClientcode);
                    if ((this.ProductwiseledbalCompleted != null))
                    {
                        this.ProductwiseledbalCompleted(this, new ProductwiseledbalCompletedEventArgs(new object[] {
                        ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }




        public void GetcllistAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.Getcllist() ;
                    if ((this.GetcllistCompleted != null)) {
                        this.GetcllistCompleted(this, new GetcllistCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getAgeViolationAsync(int tnAgeAbove, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // tnAgeAbove is sent unchanged, and the client does not check its sign or
                    // range.
                    object state = base.Channel.getAgeViolation(tnAgeAbove) ;
                    if ((this.getAgeViolationCompleted != null)) {
                        this.getAgeViolationCompleted(this, new getAgeViolationCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getCCLookupAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getCCLookup() ;
                    if ((this.getCCLookupCompleted != null)) {
                        this.getCCLookupCompleted(this, new getCCLookupCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// The three arguments are forwarded in this order, and the file name is passed as given.
        /// </summary>
        public void importSegregationalloresponseAsync(string tcCCcode, System.DateTime tdTransactiondate, string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.importSegregationalloresponse(tcCCcode, tdTransactiondate, tcFilename) ;
                    if ((this.importSegregationalloresponseCompleted != null)) {
                        this.importSegregationalloresponseCompleted(this, new importSegregationalloresponseCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getSaveAgeViolationAsync(string tcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getSaveAgeViolation(tcFileName) ;
                    if ((this.getSaveAgeViolationCompleted != null)) {
                        this.getSaveAgeViolationCompleted(this, new getSaveAgeViolationCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getSettleAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getSettle() ;
                    if ((this.getSettleCompleted != null)) {
                        this.getSettleCompleted(this, new getSettleCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// The date range is forwarded as given, whatever its order.
        /// </summary>
        public void GetClientAsync(System.DateTime startDate, System.DateTime endDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.GetClient(startDate, endDate) ;
                    if ((this.GetClientCompleted != null)) {
                        this.GetClientCompleted(this, new GetClientCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void GenerateContractAsync(System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle, System.Collections.Generic.List<Model.ContractFileGenerationSc> lstFinalClient, int tnIgnoreinstitution, int tnIgnoresubbroker, int tnPrintbouncedcontract, int tnOnlyfailures, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcDigitalprovider, string tcreportLoc, int tnOnlyEConfirm, string ReportLocation, int tnAnglselection, int tnGSTContract, int tnEnableclearcorp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // startDate, endDate and the two lists are sent as given. The lists are
                    // serialized when the channel call runs on the background task, so changes a
                    // caller makes to them after starting the call may or may not be included.
                    object state = base.Channel.GenerateContract(startDate, endDate, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract, tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm, ReportLocation, tnAnglselection, tnGSTContract, tnEnableclearcorp) ;
                    if ((this.GenerateContractCompleted != null)) {
                        this.GenerateContractCompleted(this, new GenerateContractCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void derivativescontractPDFAsync(System.Collections.Generic.List<Model.getSettlementMaster> lstFinalClient, string tcClientfilter, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // tnStartcontractno and tnEndcontractno are sent as double. Integral contract
                    // numbers pass through unchanged, and the client does not check whether start
                    // is less than or equal to end.
                    object state = base.Channel.derivativescontractPDF(lstFinalClient, tcClientfilter, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode) ;
                    if ((this.derivativescontractPDFCompleted != null)) {
                        this.derivativescontractPDFCompleted(this, new derivativescontractPDFCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// The default firm number is passed through unchanged. Leaving it out sends the default
        /// rather than null.
        /// </summary>
        public void GetCommodityAsync(string tcFirmNumber = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.GetCommodity(tcFirmNumber) ;
                    if ((this.GetCommodityCompleted != null)) {
                        this.GetCommodityCompleted(this, new GetCommodityCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getDerSettAsync(System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The settlement list is read when the task runs, so keep it unchanged until
                    // getDerSettCompleted fires.
                    object state = base.Channel.getDerSett(startDate, endDate, lstFinalSettle) ;
                    if ((this.getDerSettCompleted != null)) {
                        this.getDerSettCompleted(this, new getDerSettCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        /// <summary>
        /// The dates are forwarded unchanged, and the client does not check that startDate precedes
        /// endDate.
        /// </summary>
        public void GetDateRangeAsync(System.DateTime startDate, System.DateTime endDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.GetDateRange(startDate, endDate) ;
                    if ((this.GetDateRangeCompleted != null)) {
                        this.GetDateRangeCompleted(this, new GetDateRangeCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getFirmNumAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getFirmNum() ;
                    if ((this.getFirmNumCompleted != null)) {
                        this.getFirmNumCompleted(this, new getFirmNumCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void delInactiveClientAsync(string FirmNum, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // Only the firm number selects what the service acts on. The client adds no
                    // confirmation step before the call.
                    object state = base.Channel.delInactiveClient(FirmNum) ;
                    if ((this.delInactiveClientCompleted != null)) {
                        this.delInactiveClientCompleted(this, new delInactiveClientCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void delClientListAsync(string cClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The client code is sent unchanged, and an empty or null value is not
                    // rejected here.
                    object state = base.Channel.delClientList(cClientCode) ;
                    if ((this.delClientListCompleted != null)) {
                        this.delClientListCompleted(this, new delClientListCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getExchImpExchTurnoverAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getExchImpExchTurnover() ;
                    if ((this.getExchImpExchTurnoverCompleted != null)) {
                        this.getExchImpExchTurnoverCompleted(this, new getExchImpExchTurnoverCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void ImportExchTurnoverAsync(string tcExchange, string tcFileName, System.DateTime tdDwnldDate, int tnFileType, string tcOperation, bool tcScriptFile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    // The bool parameter is named tcScriptFile but is typed bool, and it is passed
                    // straight through.
                    object state = base.Channel.ImportExchTurnover(tcExchange, tcFileName, tdDwnldDate, tnFileType, tcOperation, tcScriptFile) ;
                    if ((this.ImportExchTurnoverCompleted != null)) {
                        this.ImportExchTurnoverCompleted(this, new ImportExchTurnoverCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
        
        public void getCBCodeForPrePrintAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    object state = base.Channel.getCBCodeForPrePrint() ;
                    if ((this.getCBCodeForPrePrintCompleted != null)) {
                        this.getCBCodeForPrePrintCompleted(this, new getCBCodeForPrePrintCompletedEventArgs(new object[] {
                            ((object)(state))}, null, false, userState));
                    }
                }
                catch (System.Exception ex) { System.Windows.MessageBox.Show(ex.Message.ToString()); }
            });
        }
    }
}
