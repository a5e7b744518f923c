using System;

namespace FenraTo.ReportDataProxy {

    [System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThrough()]
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        public void getDosBankrecoSummaryAsync(System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile, object userState = null) {
            void getDosBankrecoSummaryAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosBankrecoSummary(tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, ref _OutputType, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosBankrecoSummary(out _OutputType, tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosBankrecoSummaryCompleted != null)
                    {
                        this.getDosBankrecoSummaryCompleted(this, new getDosBankrecoSummaryCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getDosBankrecoSummaryAsync1();
        }

        public void getDosCashbankcheckermakerAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVoucherTyp, string PreFinancialYear, object userState = null) {
            void getDosCashbankcheckermakerAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosCashbankcheckermaker(tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVoucherTyp, PreFinancialYear, ref _OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosCashbankcheckermaker(out _OutputType, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVoucherTyp, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosCashbankcheckermakerCompleted != null)
                    {
                        this.getDosCashbankcheckermakerCompleted(this, new getDosCashbankcheckermakerCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getDosCashbankcheckermakerAsync1();
        }

        public void getCashBankLOGReportAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) {
            void getCashBankLOGReportAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getCashBankLOGReport(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear, ref _OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getCashBankLOGReport(out _OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getCashBankLOGReportCompleted != null)
                    {
                        this.getCashBankLOGReportCompleted(this, new getCashBankLOGReportCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getCashBankLOGReportAsync1();
        }

        public void getDosCBankStatementAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) {
            void getDosCBankStatementAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosCBankStatement(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear, ref _OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosCBankStatement(out _OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosCBankStatementCompleted != null)
                    {
                        this.getDosCBankStatementCompleted(this, new getDosCBankStatementCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getDosCBankStatementAsync1();
        }

        public void getDosReportJournalvoucherAsync(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) {
            void getDosReportJournalvoucherAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosReportJournalvoucher(tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear, ref _OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosReportJournalvoucher(out _OutputType, tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosReportJournalvoucherCompleted != null)
                    {
                        this.getDosReportJournalvoucherCompleted(this, new getDosReportJournalvoucherCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getDosReportJournalvoucherAsync1();
        }

        public void GetDosISINMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            void GetDosISINMasterAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.GetDosISINMaster(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname, ref _OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.GetDosISINMaster(out _OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.GetDosISINMasterCompleted != null)
                    {
                        this.GetDosISINMasterCompleted(this, new GetDosISINMasterCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            GetDosISINMasterAsync1();
        }

        public void getDerivativeDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType, object userState = null) {
            void getDerivativeDosFileAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDerivativeDosFileCompleted != null)
                    {
                        this.getDerivativeDosFileCompleted(this, new getDerivativeDosFileCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            getDerivativeDosFileAsync1();
        }

        public void GetDerivativeMarketLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcBrowExcel, object userState = null) {
            void GetDerivativeMarketLoadAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;Model.clsZipFile _Result = null;int _count = 0;System.Collections.Generic.List<string> _RoleButton = null;
                try
                {
                    if (this.TwoTier)
                    {
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.GetDerivativeMarketLoad(out _count, out _RoleButton, RecordNum, AllRecords, tcBrowExcel);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.GetDerivativeMarketLoadCompleted != null)
                    {
                        this.GetDerivativeMarketLoadCompleted(this, new GetDerivativeMarketLoadCompletedEventArgs(new object[3] { _Result, _count, _RoleButton }, _Exception, false, userState));
                    }
                });
            }
            GetDerivativeMarketLoadAsync1();
        }

        public void GetSpanMarginReportNameAsync(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData, object userState = null) {
            void GetSpanMarginReportNameAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;string _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.GetSpanMarginReportName(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.GetSpanMarginReportName(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.GetSpanMarginReportNameCompleted != null)
                    {
                        this.GetSpanMarginReportNameCompleted(this, new GetSpanMarginReportNameCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            GetSpanMarginReportNameAsync1();
        }

        public void ExportSpanMarginRptAsync(Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData, object userState = null) {
            void ExportSpanMarginRptAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;string _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.ExportSpanMarginRpt(objClientSpanMarginCriteria, tlBrowseData);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.ExportSpanMarginRpt(objClientSpanMarginCriteria, tlBrowseData);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.ExportSpanMarginRptCompleted != null)
                    {
                        this.ExportSpanMarginRptCompleted(this, new ExportSpanMarginRptCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            ExportSpanMarginRptAsync1();
        }

        public void getDosSaudaregisterAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError, object userState = null) {
            void getDosSaudaregisterAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosSaudaregister(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, ref _OutputType, tnOnlyError);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosSaudaregister(out _OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, tnOnlyError);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosSaudaregisterCompleted != null)
                    {
                        this.getDosSaudaregisterCompleted(this, new getDosSaudaregisterCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getDosSaudaregisterAsync1();
        }

        public void getDosReportSettelmentMasterAsync(string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename, object userState = null) {
            void getDosReportSettelmentMasterAsync1() {
                MyServiceClient _SubResult; string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosReportSettelmentMaster(tcExchange, tcBooktype, tnFileType, tncopies, tcfilename, ref _OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosReportSettelmentMaster(out _OutputType, tcExchange, tcBooktype, tnFileType, tncopies, tcfilename);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosReportSettelmentMasterCompleted != null)
                    {
                        this.getDosReportSettelmentMasterCompleted(this, new getDosReportSettelmentMasterCompletedEventArgs(new object[2] { _Result, _OutputType }, _Exception, false, userState));
                    }
                });
            }
            getDosReportSettelmentMasterAsync1();
        }

        public void getDuplicateIDAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType, object userState = null) {
            void getDuplicateIDAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDuplicateIDCompleted != null)
                    {
                        this.getDuplicateIDCompleted(this, new getDuplicateIDCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            getDuplicateIDAsync1();
        }

        public void getStockLimitViolationAsync(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise, object userState = null) {
            void getStockLimitViolationAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getStockLimitViolation(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, tnAscendingorder, tcOrderwise);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getStockLimitViolation(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, tnAscendingorder, tcOrderwise);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getStockLimitViolationCompleted != null)
                    {
                        this.getStockLimitViolationCompleted(this, new getStockLimitViolationCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            getStockLimitViolationAsync1();
        }

        public void DownloadPDFAsync(string DocUrl, long Offset, int BufferSize, object userState = null) {
            void DownloadPDFAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;byte[] _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.DownloadPDF(DocUrl, Offset, BufferSize);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.DownloadPDF(DocUrl, Offset, BufferSize);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.DownloadPDFCompleted != null)
                    {
                        this.DownloadPDFCompleted(this, new DownloadPDFCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            DownloadPDFAsync1();
        }

        public void getBulkdealdetailsAsync(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, object userState = null) {
            void getBulkdealdetailsAsync1() {
                MyServiceClient _SubResult;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getBulkdealdetails(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getBulkdealdetails(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getBulkdealdetailsCompleted != null)
                    {
                        this.getBulkdealdetailsCompleted(this, new getBulkdealdetailsCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            getBulkdealdetailsAsync1();
        }

    }
}
