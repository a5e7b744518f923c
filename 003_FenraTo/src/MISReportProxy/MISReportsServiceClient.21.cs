#pragma warning disable 1591

namespace FenraTo.MISReportProxy {
    using System;

    /// <remarks/>
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        private System.Threading.SendOrPostCallback getAdvanceSelectionOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTurnoverOperationCompleted;
        
        private System.Threading.SendOrPostCallback getTurnOverDosFileOperationCompleted;
        
        private System.Threading.SendOrPostCallback DosDelBrokChkFileCreationOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDeliverybrokeragecheckOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDupIDMasterOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDuplicateIDDosFileOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDuplicateIDOperationCompleted;
        
        private System.Threading.SendOrPostCallback getusedunusedchequedetailsOperationCompleted;
        
        private System.Threading.SendOrPostCallback getusedunusedDosFileOperationCompleted;
        
        private System.Threading.SendOrPostCallback SpaninterestcalculationCSVOperationCompleted;
        
        private System.Threading.SendOrPostCallback getMasterDetailsOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDebtCredtAnalysisOperationCompleted;
        
        private System.Threading.SendOrPostCallback DebtCrdtSaveOperationCompleted;
        
        private System.Threading.SendOrPostCallback DownloadPDFOperationCompleted;
        
        private System.Threading.SendOrPostCallback SoftwareTypeLoadOperationCompleted;

        /// <remarks/>
        public void getAdvanceSelectionAsync(object userState = null) {
            if ((this.getAdvanceSelectionOperationCompleted == null)) {
                this.getAdvanceSelectionOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetAdvanceSelectionOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllLDClassLibrary(CurrentUserObj).getAdvanceSelection();

                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getAdvanceSelection();
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getAdvanceSelectionCompleted != null) { this.getAdvanceSelectionCompleted(this, new getAdvanceSelectionCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getAdvanceSelectionCompleted != null) { this.getAdvanceSelectionCompleted(this, new getAdvanceSelectionCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void GetTurnoverAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientCode, object userState = null) {
            if ((this.GetTurnoverOperationCompleted == null)) {
                this.GetTurnoverOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetTurnoverOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.BLLGetTurnOver(CurrentUserObj).GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientCode);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientCode);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.GetTurnoverCompleted != null) { this.GetTurnoverCompleted(this, new GetTurnoverCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.GetTurnoverCompleted != null) { this.GetTurnoverCompleted(this, new GetTurnoverCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getTurnOverDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string OptType, string tnReportOutput, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, object userState = null) {
            if ((this.getTurnOverDosFileOperationCompleted == null)) {
                this.getTurnOverDosFileOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetTurnOverDosFileOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.BLLGetTurnOver(CurrentUserObj).getTurnOverDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, OptType, tnReportOutput, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getTurnOverDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, OptType, tnReportOutput, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getTurnOverDosFileCompleted != null) { this.getTurnOverDosFileCompleted(this, new getTurnOverDosFileCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getTurnOverDosFileCompleted != null) { this.getTurnOverDosFileCompleted(this, new getTurnOverDosFileCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }
        
        public void DosDelBrokChkFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, DateTime tcTransactionDate, object userState = null) {
            if ((this.DosDelBrokChkFileCreationOperationCompleted == null)) {
                this.DosDelBrokChkFileCreationOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDosDelBrokChkFileCreationOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.BLLDelChk(CurrentUserObj).DosDelChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.DosDelBrokChkFileCreation( cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DosDelBrokChkFileCreationCompleted != null) { this.DosDelBrokChkFileCreationCompleted(this, new DosDelBrokChkFileCreationCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DosDelBrokChkFileCreationCompleted != null) { this.DosDelBrokChkFileCreationCompleted(this, new DosDelBrokChkFileCreationCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }
        
        /// <remarks/>
        public void getDeliverybrokeragecheckAsync(string tcSettlementfilter, object userState = null) {
            if ((this.getDeliverybrokeragecheckOperationCompleted == null)) {
                this.getDeliverybrokeragecheckOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetDeliverybrokeragecheckOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.BLLDelChk(CurrentUserObj).getDeliverybrokeragecheck(tcSettlementfilter);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getDeliverybrokeragecheck(tcSettlementfilter);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDeliverybrokeragecheckCompleted != null) { this.getDeliverybrokeragecheckCompleted(this, new getDeliverybrokeragecheckCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDeliverybrokeragecheckCompleted != null) { this.getDeliverybrokeragecheckCompleted(this, new getDeliverybrokeragecheckCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getDupIDMasterAsync(string lcOption, object userState = null) {
            if ((this.getDupIDMasterOperationCompleted == null)) {
                this.getDupIDMasterOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetDupIDMasterOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllDuplicateID(CurrentUserObj).GetBranch(lcOption);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getDupIDMaster(lcOption);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDupIDMasterCompleted != null) { this.getDupIDMasterCompleted(this, new getDupIDMasterCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDupIDMasterCompleted != null) { this.getDupIDMasterCompleted(this, new getDupIDMasterCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getDuplicateIDDosFileAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string p_xmlfile, string lctxtfilename, int tncopies, string tcBackend, string lctelnofen, string p_OutputType, object userState = null) {
            if ((this.getDuplicateIDDosFileOperationCompleted == null)) {
                this.getDuplicateIDDosFileOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetDuplicateIDDosFileOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllDuplicateID(CurrentUserObj).GetDuplicateIDDosFile( lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, tnAngleselection, tnDatasessionid, tcBackend,tcDbfalias, tcMainstring,tcSubstring,p_xmlfile,lctxtfilename,tncopies,lctelnofen,p_OutputType);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getDuplicateIDDosFile(tnAngleselection,lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily,tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, p_xmlfile, lctxtfilename, tncopies, tcBackend, lctelnofen,p_OutputType);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDuplicateIDDosFileCompleted != null) { this.getDuplicateIDDosFileCompleted(this, new getDuplicateIDDosFileCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDuplicateIDDosFileCompleted != null) { this.getDuplicateIDDosFileCompleted(this, new getDuplicateIDDosFileCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getDuplicateIDAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType, object userState = null) {
            if ((this.getDuplicateIDOperationCompleted == null)) {
                this.getDuplicateIDOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetDuplicateIDOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllDuplicateID(CurrentUserObj).GetDuplicateID( lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, tnAngleselection, p_OutputType);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDuplicateIDCompleted != null) { this.getDuplicateIDCompleted(this, new getDuplicateIDCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDuplicateIDCompleted != null) { this.getDuplicateIDCompleted(this, new getDuplicateIDCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getusedunusedchequedetailsAsync(object userState = null) {
            if ((this.getusedunusedchequedetailsOperationCompleted == null)) {
                this.getusedunusedchequedetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetusedunusedchequedetailsOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.BLLUsedUnusedCheque(CurrentUserObj).getusedunusedchequedetails();
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getusedunusedchequedetails();
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getusedunusedchequedetailsCompleted != null) { this.getusedunusedchequedetailsCompleted(this, new getusedunusedchequedetailsCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getusedunusedchequedetailsCompleted != null) { this.getusedunusedchequedetailsCompleted(this, new getusedunusedchequedetailsCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getusedunusedDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, object userState = null) {
            if ((this.getusedunusedDosFileOperationCompleted == null)) {
                this.getusedunusedDosFileOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetusedunusedDosFileOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.BLLUsedUnusedCheque(CurrentUserObj).getusedunusedDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getusedunusedDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getusedunusedDosFileCompleted != null) { this.getusedunusedDosFileCompleted(this, new getusedunusedDosFileCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getusedunusedDosFileCompleted != null) { this.getusedunusedDosFileCompleted(this, new getusedunusedDosFileCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }
        
        /// <remarks/>
        public void SpaninterestcalculationCSVAsync(string CsvFileName, object userState = null) {
            if ((this.SpaninterestcalculationCSVOperationCompleted == null)) {
                this.SpaninterestcalculationCSVOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSpaninterestcalculationCSVOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = Compressor.createZip(CsvFileName.Replace(".csv", ""), new string[] { bllBase.getDownloadPath() + CsvFileName });
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.SpaninterestcalculationCSV(CsvFileName);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.SpaninterestcalculationCSVCompleted != null) { this.SpaninterestcalculationCSVCompleted(this, new SpaninterestcalculationCSVCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.SpaninterestcalculationCSVCompleted != null) { this.SpaninterestcalculationCSVCompleted(this, new SpaninterestcalculationCSVCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getMasterDetailsAsync(string Option, object userState = null) {
            if ((this.getMasterDetailsOperationCompleted == null)) {
                this.getMasterDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetMasterDetailsOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllDebtCredtAgeing(CurrentUserObj).getMasterDetails(Option);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getMasterDetails(Option);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getMasterDetailsCompleted != null) { this.getMasterDetailsCompleted(this, new getMasterDetailsCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getMasterDetailsCompleted != null) { this.getMasterDetailsCompleted(this, new getMasterDetailsCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void getDebtCredtAnalysisAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, int tnAgeingasperLD, string tcFirmfilter, string tcActiveClients, string p_Error, string tcColumnHeader, int tnIncludepreviousyear, object userState = null) {
            if ((this.getDebtCredtAnalysisOperationCompleted == null)) {
                this.getDebtCredtAnalysisOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetDebtCredtAnalysisOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    string lcXmlFileName = string.Empty;
                    string tcSebiageingdate = string.Empty;
                    if (TwoTier)
                    {
                        Result = new BLL.bllDebtCredtAgeing(CurrentUserObj).getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tnAgeingasperLD, tcFirmfilter, tcActiveClients, ref p_Error, ref lcXmlFileName, ref RoleButtonArrey, ref tcSebiageingdate, tcColumnHeader, tnIncludepreviousyear);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tnAgeingasperLD, tcFirmfilter, tcActiveClients, ref p_Error, out lcXmlFileName, out RoleButton, out tcSebiageingdate, tcColumnHeader, tnIncludepreviousyear);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDebtCredtAnalysisCompleted != null) { this.getDebtCredtAnalysisCompleted(this, new getDebtCredtAnalysisCompletedEventArgs(new object[] { Result, lcXmlFileName, RoleButton, tcSebiageingdate }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getDebtCredtAnalysisCompleted != null) { this.getDebtCredtAnalysisCompleted(this, new getDebtCredtAnalysisCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }
        
        /// <remarks/>
        public void DebtCrdtSaveAsync(string p_Str, string p_Error, object userState = null) {
            if ((this.DebtCrdtSaveOperationCompleted == null)) {
                this.DebtCrdtSaveOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDebtCrdtSaveOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    string Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllDebtCredtAgeing(CurrentUserObj).DebtCrdtSave(p_Str, ref p_Error);
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.DebtCrdtSave(p_Str, ref p_Error);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DebtCrdtSaveCompleted != null) { this.DebtCrdtSaveCompleted(this, new DebtCrdtSaveCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DebtCrdtSaveCompleted != null) { this.DebtCrdtSaveCompleted(this, new DebtCrdtSaveCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void DownloadPDFAsync(string DocUrl, long Offset, int BufferSize, object userState = null) {
            if ((this.DownloadPDFOperationCompleted == null)) {
                this.DownloadPDFOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDownloadPDFOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    byte[] Result = null;
                    if (TwoTier)
                    {
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.DownloadPDF(DocUrl, Offset, BufferSize);
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DownloadPDFCompleted != null) { this.DownloadPDFCompleted(this, new DownloadPDFCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DownloadPDFCompleted != null) { this.DownloadPDFCompleted(this, new DownloadPDFCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }

        /// <remarks/>
        public void SoftwareTypeLoadAsync(object userState = null) {
            if ((this.SoftwareTypeLoadOperationCompleted == null)) {
                this.SoftwareTypeLoadOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSoftwareTypeLoadOperationCompleted);
            }
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                MISReportsServiceClient Connectionobj;
                try
                {
                    Model.clsZipFile Result = null;
                    if (TwoTier)
                    {
                        Result = new BLL.bllAuditDailyHit(CurrentUserObj).SoftwareType();
                    }
                    else
                    {
                        Connectionobj = ServiceFactory.CreateMISReportsClient();
                        Result = Connectionobj.SoftwareTypeLoad();
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.SoftwareTypeLoadCompleted != null) { this.SoftwareTypeLoadCompleted(this, new SoftwareTypeLoadCompletedEventArgs(new object[] { Result }, null, false, userState)); } }), null);
                }
                catch (Exception Ex)
                {
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.SoftwareTypeLoadCompleted != null) { this.SoftwareTypeLoadCompleted(this, new SoftwareTypeLoadCompletedEventArgs(null, Ex, false, userState)); } }), null);
                }
            });
        }
    }
}

#pragma warning restore 1591
