namespace FenraTo.UtilityServiceProxy {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;
    using System.ServiceModel;
    using System.ComponentModel;
    using System.Threading.Tasks;
    using System.Collections.Generic;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        public void AsianlienAsync(string tcClientcode, System.DateTime tdFinancestartdate, System.DateTime tdFinanceenddate, System.DateTime tdProjstartdate, System.DateTime tdProjenddate, System.DateTime tdProj1startdate, System.DateTime tdProj1enddate, int tnEntirecompanies, int tnIgnorecredit, string tcBankcode, string tcFilepath, string tcBankformat, System.DateTime tdTodaydate, string tcPayseries, string tcExchangecode, string tcPaymentline1, string tcPaymentline2, string tcPaymentline3, string tcPaymentline4, System.DateTime tdVoucherdate, string tcCashbankcode, string tcTransferbankacctno, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcCompanybankacctno, string tcLoginname, string tcLoginpassword, string tcServername, string tcDatabasename, string tcRecseries, string tcLienfile, string tcBankBranchcode, int tnIgnoremarginac, string tcFirmFilter, string tcIpaddress, string tcPortnumber, int tnLientodebit, bool tlISO8583, string tcMarkLienFile, bool lbBob, bool lbCanara, int tnPurpose, int tnPickupentirelien, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;
                List<LD.Model.ListContainer> mRecPayContainer = null;
                string tcDebitfile = string.Empty;
                string tcCreditfile = string.Empty;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllLienPayinPayout(CurrentUserObj).Asianlien(tcClientcode, tdFinancestartdate, tdFinanceenddate, tdProjstartdate, tdProjenddate, tdProj1startdate, tdProj1enddate, tnEntirecompanies, tnIgnorecredit, tcBankcode, tcFilepath, tcBankformat, tdTodaydate,
                            tcPayseries, tcExchangecode, tcPaymentline1, tcPaymentline2, tcPaymentline3, tcPaymentline4, tdVoucherdate, tcCashbankcode, tcTransferbankacctno, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcCompanybankacctno, tcLoginname, tcLoginpassword, tcServername, tcDatabasename, tcRecseries, tcLienfile, tcBankBranchcode, tnIgnoremarginac, tcFirmFilter, tcIpaddress, tcPortnumber,
                             tnLientodebit, ref mRecPayContainer, tlISO8583, tcMarkLienFile, lbBob, lbCanara, tnPurpose, ref tcDebitfile, ref tcCreditfile, tnPickupentirelien);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Asianlien(out mRecPayContainer, out tcDebitfile, out tcCreditfile, tcClientcode, tdFinancestartdate, tdFinanceenddate, tdProjstartdate, tdProjenddate, tdProj1startdate, tdProj1enddate, tnEntirecompanies, tnIgnorecredit, tcBankcode, tcFilepath,
                         tcBankformat, tdTodaydate, tcPayseries, tcExchangecode, tcPaymentline1, tcPaymentline2, tcPaymentline3, tcPaymentline4, tdVoucherdate, tcCashbankcode, tcTransferbankacctno, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcCompanybankacctno, tcLoginname, tcLoginpassword, tcServername, tcDatabasename, tcRecseries, tcLienfile,tcBankBranchcode, tnIgnoremarginac, tcFirmFilter, tcIpaddress, tcPortnumber,
                        tnLientodebit, tlISO8583, tcMarkLienFile, lbBob, lbCanara, tnPurpose, tnPickupentirelien);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.AsianlienCompleted != null)
                        this.AsianlienCompleted(this, new AsianlienCompletedEventArgs(new object[] { mResult, mRecPayContainer, tcDebitfile, tcCreditfile }, error, false, userState)); 
                }));
            });
        }

        public void SaveLienGridValueAsync(List<Model.LienPayinPayoutSC> loParam, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;

                try {
                    if (TwoTier) {
                        new LD.BLL.bllLienPayinPayout(CurrentUserObj).SaveLienGridValue(loParam);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        TestClient_.SaveLienGridValue(loParam);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.SaveLienGridValueCompleted != null)
                        this.SaveLienGridValueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(error, false, userState));
                }));
            });
        }

        public void HrrtlienAsync(string tcSegmenttype, System.DateTime tdFinancedate, System.DateTime tdTodaydate, string tcExchangecode, System.DateTime tdVoucherdate, string tcCashbankcode, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcRecseries, int tnLientodebit, System.DateTime tdFinanceplusonedate, int tnPurpose, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllLienPayinPayout(CurrentUserObj).Hrrtlien(
                        tcSegmenttype, tdFinancedate, tdTodaydate, tcExchangecode, tdVoucherdate, tcCashbankcode, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4,
                        tcRecseries, tnLientodebit, tdFinanceplusonedate, tnPurpose, "");
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Hrrtlien(
                        tcSegmenttype, tdFinancedate, tdTodaydate, tcExchangecode, tdVoucherdate, tcCashbankcode, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4,
                        tcRecseries, tnLientodebit, tdFinanceplusonedate, tnPurpose);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.HrrtlienCompleted != null)
                        this.HrrtlienCompleted(this, new HrrtlienCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void getDeletDayDataAsync(string Firmnumber, string tcFormoption, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllDeleteDayData(CurrentUserObj).GetDeleteDayData(tdStartdate, tdEnddate, tcFormoption, Firmnumber);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.getDeletDayData(Firmnumber, tcFormoption, tdStartdate, tdEnddate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.getDeletDayDataCompleted != null)
                        this.getDeletDayDataCompleted(this, new getDeletDayDataCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void ExProcDelDayDataAsync(System.Collections.Generic.List<Model.tblDeleteDay> vDelDemaEntyExParm, System.DateTime tdStartDate, string TerminalNo, string TranType, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                List<Model.tblDeleteDay> mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllDeleteDayData(CurrentUserObj).ExProcDelDayData(vDelDemaEntyExParm, tdStartDate, TerminalNo, TranType);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.ExProcDelDayData(vDelDemaEntyExParm, tdStartDate, TerminalNo, TranType);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.ExProcDelDayDataCompleted != null)
                         this.ExProcDelDayDataCompleted(this, new ExProcDelDayDataCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void getDelDematDetailAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllDeleteDematDetail(CurrentUserObj).getDelDematDetail(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.getDelDematDetail(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.getDelDematDetailCompleted != null)
                        this.getDelDematDetailCompleted(this, new getDelDematDetailCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void OpPayDateAsync(string Firmnumber, string exchangecode, string Gcode, string Spinedit, string finansYear, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllDeleteDematDetail(CurrentUserObj).OpPayDate(Firmnumber, exchangecode, Gcode, Spinedit, finansYear);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.OpPayDate(Firmnumber, exchangecode, Gcode, Spinedit, finansYear);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }


                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.OpPayDateCompleted != null)
                        this.OpPayDateCompleted(this, new OpPayDateCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void ExProcDelDemEntryAsync(System.Collections.Generic.List<Model.getSettlementMaster> _listselected, string tctransaction, System.DateTime tdTransactionDate, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                string mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllDeleteDematDetail(CurrentUserObj).ExProcDelDemEntry(_listselected, tctransaction, tdTransactionDate);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.ExProcDelDemEntry(_listselected, tctransaction, tdTransactionDate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.ExProcDelDemEntryCompleted != null)
                        this.ExProcDelDemEntryCompleted(this, new ExProcDelDemEntryCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void getFtOdinMarginDetailsAsync(int ctclSoftware, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.BLLFTOdinMarginUpload(CurrentUserObj).getFtOdinMarginDetails(ctclSoftware);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.getFtOdinMarginDetails(ctclSoftware);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.getFtOdinMarginDetailsCompleted != null)
                         this.getFtOdinMarginDetailsCompleted(this, new getFtOdinMarginDetailsCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void getOdinMarginUploadExportAsync(string fileName, string loadedForm, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;
                List<List<string>> zipFileNames = null;


                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.BLLFTOdinMarginUpload(CurrentUserObj).getOdinMarginUploadExport(fileName, loadedForm, ref zipFileNames);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.getOdinMarginUploadExport(out zipFileNames, fileName, loadedForm);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.getOdinMarginUploadExportCompleted != null)
                        this.getOdinMarginUploadExportCompleted(this, new getOdinMarginUploadExportCompletedEventArgs(new object[] { mResult, zipFileNames }, error, false, userState));
                }));
            });
        }

        public void getOdinGridDataAsync(System.Collections.Generic.List<string> fileName, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                List<Model.clsZipFile> mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.BLLFTOdinMarginUpload(CurrentUserObj).getOdinGridData(fileName.ToArray());
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.getOdinGridData(fileName);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.getOdinGridDataCompleted != null)
                         this.getOdinGridDataCompleted(this, new getOdinGridDataCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void getExchDPC9Async(System.DateTime tdTransactiondate, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;


                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.blldpc9fileconversion(CurrentUserObj).getExchDPC9(tdTransactiondate);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.getExchDPC9(tdTransactiondate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.getExchDPC9Completed != null)
                        this.getExchDPC9Completed(this, new getExchDPC9CompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void GetDPc9convertAsync(string tcExhange, string tcBooktypecode, int tnSettlement, string tcDp9file, System.DateTime tdStarddt, System.DateTime tdEnddate, string tcBooktype, string tcCDSLBooktype, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;


                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.blldpc9fileconversion(CurrentUserObj).Getdpc9fileconversion(tcExhange, tcBooktypecode, tnSettlement, tcDp9file, tdStarddt, tdEnddate, tcBooktype, tcCDSLBooktype);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.GetDPc9convert(tcExhange, tcBooktypecode, tnSettlement, tcDp9file, tdStarddt, tdEnddate, tcBooktype, tcCDSLBooktype);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.GetDPc9convertCompleted != null)
                        this.GetDPc9convertCompleted(this, new GetDPc9convertCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void DPCFileImportAsync(System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;
                string tcdpc9file = string.Empty;
                LD.Model.clsZipFile vFileDetail = null;

                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.blldpc9fileconversion(CurrentUserObj).getDpc9file(mlistdpc9, ref tcdpc9file, ref vFileDetail);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Getdpc9file( out tcdpc9file, out vFileDetail, mlistdpc9);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.Getdpc9fileCompleted != null)
                        this.Getdpc9fileCompleted(this, new Getdpc9fileCompletedEventArgs(new object[] { mResult, tcdpc9file, vFileDetail }, error, false, userState));
                }));
            });
        }

        public void GetExchBooktypeAsync(object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;


                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.blldpc9fileconversion(CurrentUserObj).GetExchbooktype();
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.GetExchBooktype();
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.GetExchBooktypeCompleted != null)
                        this.GetExchBooktypeCompleted(this, new GetExchBooktypeCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void GetsetupparamAsync(object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.blldpc9fileconversion(CurrentUserObj).GetSetup();
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Getsetupparam();
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.GetsetupparamCompleted != null)
                        this.GetsetupparamCompleted(this, new GetsetupparamCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void GetMasterDetailsAsync(object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllFTDealerMasterExport(CurrentUserObj).getMasterDetails();
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.GetMasterDetails();
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }


                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.GetMasterDetailsCompleted != null)
                        this.GetMasterDetailsCompleted(this, new GetMasterDetailsCompletedEventArgs(new object[] { mResult }, error, false, userState));
                }));
            });
        }

        public void ExportAsync(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                LD.Model.clsZipFile mResult = null;
                var tcExportPaths = string.Empty;
                try {
                    if (TwoTier) {
                        mResult = new LD.BLL.bllFTDealerMasterExport(CurrentUserObj).Export(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter, out tcExportPaths);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Export( out tcExportPaths, 
                        tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.ExportCompleted != null)
                        this.ExportCompleted(this, new ExportCompletedEventArgs(new object[] { mResult, tcExportPaths }, error, false, userState));
                }));
            });
        }

    }
}
