using System;
using TalteTra;
using Model;
using WELVAVEX.ServiceProxy;
using Model.AdvancedSearch;
using System.ServiceModel;
using ServiceFactory = TalteTra.ServiceFactory;
using SolvoRa.Report.ReportService;


namespace FenraTo.ReportDataProxy
{
    /// <summary>
    /// MyRecoClient for Services
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {

        #region Material Receipt Methods
        #endregion

        #region AGTS
        #region 

        /// <summary>
        /// GetClientAGTSReportCompleted
        /// </summary>
        /// <param name="userState"></param>
        public void getClientAGTSReportAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleSelection, string tcMainString, string tcSubString, int tnIgnoreexchange, string tcHavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, string tcScripfilter, int tnNonemailclientonly, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState)
        {
            {
                wrappedBase.Invoke(() =>
                {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    string tcXMLFileName = string.Empty;
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getClientAGTSReport(
                                        tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleSelection, tcMainString, tcSubString, tnIgnoreexchange, tcHavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcProductfilter, tcScripfilter, ref tcXMLFileName, tnNonemailclientonly, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                        }
                        else
                        {

                            var Client = ServiceFactory.CreateMyReportsClient();
                            mResult = Client.getClientAGTSReport(out tcXMLFileName, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleSelection, tcMainString, tcSubString, tnIgnoreexchange, tcHavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcProductfilter, tcScripfilter, tnNonemailclientonly, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);

                        }
                    }
                    catch (Exception exception)
                    {
                        _Exception = exception;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        var completedEvent = this.getClientAGTSReportCompleted;
                        if (completedEvent != null)
                            completedEvent(this,
                                new getClientAGTSReportCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                    }));
                });

            };


        }

        #endregion

        #region AGTS SHEET
        /// <summary>
        /// GetClientATGSPDFCompleted
        /// </summary>
        /// <param name="userState"></param>
        public void getClientATGSEntirePDFAsync(string tcFileName, String ccboDrCrSelection, DateTime dtpFromDate, DateTime dtpToDate, String tcBasis, Object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string filepath = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getClientATGSEntirePDF(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis, ref filepath);
                    }
                    else
                    {

                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.getClientATGSEntirePDF(out filepath, tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis);
                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.getClientATGSEntirePDFCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new getClientATGSEntirePDFCompletedEventArgs(new object[] { mResult, filepath }, _Exception, false, userState));
                }));
            });
        }
        #endregion

        #endregion

        #region Trade Slip

        /// <summary>
        /// FiletoClszipCompleted
        /// </summary>
        /// <param name="userState"></param>
        public void FiletoClszipAsync(string mZipFileLocation, object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService().FiletoClszip(mZipFileLocation);
                    }
                    else
                    {

                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.FiletoClszip(mZipFileLocation);

                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.FiletoClszipCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new FiletoClszipCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
        #endregion

        #region Sebi Mtf Reports
        /// <summary>
        /// SebiMTFDatFilesCompleted
        /// </summary>
        /// <param name="userState"></param>
        public void SebiMTFDatFilesAsync(Model.ModTurnoverSC _Param, object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService().SebiMTFDatFiles(_Param);
                    }
                    else
                    {

                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.SebiMTFDatFiles(_Param);

                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.SebiMTFDatFilesCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new SebiMTFDatFilesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
        #endregion

        #region Schedule Emailing
        #region Email Report
        /// <summary>
        /// GetEmailReportAsyncCompleted
        /// </summary>
        /// <param name="userState"></param>
        public void getEmailReportAsync(modSMSDetailReportparam vmodSMSDetailReportparam, object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_opType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService().getEmailReport(vmodSMSDetailReportparam, ref p_opType);
                    }
                    else
                    {

                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.getEmailReport(out p_opType, vmodSMSDetailReportparam);
                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.getEmailReportCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new getEmailReportCompletedEventArgs(new object[] { mResult, p_opType }, _Exception, false, userState));
                }));
            });
        }

        #endregion
        #endregion

        #region Convert Daks Exe Integration

        #endregion

        #region NSDL CDSL Reports
        #region NBFC GetLedgerStock Report

        /// <summary>
        /// NBFC GetLedgerStock Report Completed
        /// </summary>
        /// <param name="_Param"></param>
        /// <param name="userState"></param>
        public void getNBFCLedgerStockAsync(ModBankSumParamSC _Param, object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getNBFCLedgerStock(_Param, ref tcXMLFileName);
                    }
                    else
                    {
                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.getNBFCLedgerStock(out tcXMLFileName, _Param);  
                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.getNBFCLedgerStockCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new getNBFCLedgerStockCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            });
        }
        #endregion

        #region Cash Derivatives and Financial Portfolio Report
        /// <summary>
        /// Cash Derivatives and Financial Portfolio Report Completed
        /// </summary>
        /// <param name="_Param"></param>
        /// <param name="userState"></param>
        public void getCashDerFinPortRptAsync(CashDerFinPortfolioSC _Param, FinanceFilterCriteria objmod, FinancialGridFilter objFilterOfGrid, object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getCashDerFinPortRpt(_Param, objmod, objFilterOfGrid, ref tcXMLFileName);
                    }
                    else
                    {
                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.getCashDerFinPortRpt(out tcXMLFileName, _Param, objmod, objFilterOfGrid);
                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.getCashDerFinPortRptCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new getCashDerFinPortRptCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            });
        }
        #endregion
        public void getNSDLVoucherDetailsAsync(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, int tnFees, DateTime tdStartDt, DateTime tdEndDt, object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getNSDLVoucherDetails(tcNSDL_CDSL, tcFinYear, tcVoucherNo, tcClientCode, tnFees, tdStartDt, tdEndDt);
                    else
                    {
                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.getNSDLVoucherDetails(tcNSDL_CDSL, tcFinYear, tcVoucherNo, tcClientCode, tnFees, tdStartDt, tdEndDt);
                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.getNSDLVoucherDetailsCompleted;
                    if (completedEvent != null)
                        completedEvent(this, new getNSDLVoucherDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
        #endregion
    }
}
