/*
 * Wraps client-bill and DOS-report service operations in an event-based asynchronous pattern for a
 * WPF client. Every method follows the same path. It starts a background task and calls the
 * matching operation, either on a SolvoRa.Report.ReportService.MyService built from CurrentUserObj
 * when TwoTier is true, or on a client from ServiceFactory.CreateMyReportsClient otherwise. It
 * catches any exception, then posts to the application dispatcher to raise the matching Completed
 * event. The result, the side outputs and the exception reach the handler packed into an object
 * array in the event arguments, together with the caller's userState. Each call keeps its values
 * in its own captured locals, so calls may overlap and finish in any order.
 */
using Model;
using System;
using System.Collections.Generic;
using System.Data.SqlTypes;
using System.ServiceModel;
using System.Threading.Tasks;

namespace FenraTo.ReportDataProxy
{
    /// <summary>
    /// Represents the methods available through the proxy.
    /// </summary>
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {

        /// <remarks/>
        public void ExportClientBillRptAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnProductcode, object userState = null)
        {
            // Returns to the caller at once. The service call and the event happen later, so
            // anything the caller needs must come from ExportClientBillRptCompleted, not from this
            // method. Each invocation captures its own locals, so overlapping calls cannot
            // overwrite each other's results.
            Task.Factory.StartNew(() =>
            {
                // Assigned only on the non-two-tier path. It is requested from ServiceFactory
                // inside each task rather than held in a field of this class.
                MyServiceClient client;
                // Holds a failure from either path. It is never rethrown but handed to the
                // completion event, so a handler must check it before trusting the other values.
                Exception _Exception = null;
                // These defaults are what the handler gets when the call throws before assigning
                // them: null for the string and both lists, false for both bill flags.
                string mResult = null;
                List<GetSebiRegJurisdiction> lstSebiRegNo = null;
                List<CashTransactionSegSC> listSummaryInfo = null;
                bool CashBill = false;
                bool DerivateBill = false;

                try
                {
                    // TwoTier chooses between calling the report service object directly and going
                    // through the service client. Both branches must fill the same five values,
                    // because the event array below reads them whatever path ran.
                    if (TwoTier)
                    {
                        // The direct path takes the side outputs as ref arguments placed within
                        // its own parameter order. It also takes two trailing arguments,
                        // string.Empty and 1, that the client path does not send. Ref writes land
                        // straight in the captured locals, so any values the service assigned
                        // before throwing stay visible to the handler.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).ExportClientBillRpt(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tnEntireDates, tdStartDate, tdEndDate, ref lstSebiRegNo, ref listSummaryInfo, tnIgnoreConfirm, OptionType, ref CashBill, ref DerivateBill, objClientBillFilterCriteria, tnProductcode, string.Empty, 1);
                    }
                    else
                    {
                        // The client signature lists its four out parameters first and then the
                        // inputs in the same order as the direct path, minus the ref slots. When a
                        // parameter is added, keep both argument lists in step.
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.ExportClientBillRpt(out lstSebiRegNo, out listSummaryInfo, out CashBill, out DerivateBill, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, objClientBillFilterCriteria, tnProductcode);
                    }
                }
                catch (Exception ex)
                {
                    // Catching every exception keeps the task from faulting unseen and makes sure
                    // the completion event still fires, carrying whatever outputs were set before
                    // the failure.
                    _Exception = ex;
                }

                // Posting through the application's dispatcher runs the handler on the UI thread,
                // so subscribers may touch controls directly. BeginInvoke queues the work without
                // blocking the background task.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The subscriber check runs on the UI thread when the queued work runs, not
                    // when the call started. With no subscriber at that moment the results are
                    // dropped. The array is read by position in the order mResult, lstSebiRegNo,
                    // listSummaryInfo, CashBill, DerivateBill, so reordering it changes what the
                    // handler sees.
                    if (ExportClientBillRptCompleted != null)
                        ExportClientBillRptCompleted(this, new ExportClientBillRptCompletedEventArgs(new object[] { mResult, lstSebiRegNo, listSummaryInfo, CashBill, DerivateBill }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetClientBillDatFilesAsync(int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string tcFileLocation, System.DateTime transdt, object userState = null)
        {
            // Same background-call pattern as ExportClientBillRptAsync. This operation returns
            // only a clsZipFile and has no side outputs, so both paths pass the ten inputs in
            // identical order.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                // Stays null if either path throws, so the handler then gets a null zip alongside
                // the exception.
                clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetClientBillDatFiles(tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tcFileLocation, transdt);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetClientBillDatFiles(tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tcFileLocation, transdt);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The one-element array carries only the zip result. The third constructor
                    // argument is always false here, whether or not the call failed.
                    if (GetClientBillDatFilesCompleted != null)
                        GetClientBillDatFilesCompleted(this, new GetClientBillDatFilesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetClientBillDatDownloadAsync(int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string tcFileLocation, System.DateTime transdt, object userState = null)
        {
            // Takes exactly the same parameters as GetClientBillDatFilesAsync and differs only in
            // the service operation it calls and the event it raises. Wire handlers to the right
            // event for each.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;

                try
                {
                    // Neither branch has out or ref values, so the argument lists of the two paths
                    // match position for position.
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetClientBillDatDownload(tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tcFileLocation, transdt);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetClientBillDatDownload(tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tcFileLocation, transdt);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Only GetClientBillDatDownloadCompleted fires for this call. Handlers on
                    // GetClientBillDatFilesCompleted are not notified.
                    if (GetClientBillDatDownloadCompleted != null)
                        GetClientBillDatDownloadCompleted(this, new GetClientBillDatDownloadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getClientBillExportListAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnDatasessionid, string tcClientcode, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, string OptionType, int tnProductcode, object userState = null)
        {
            // Produces a clsZipFile plus two strings, tcXMLFileName and DownloadLoc, and these
            // reach the handler only through the event array.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                // Both strings start as null, unlike the string.Empty defaults used elsewhere in
                // this file, so after a failure the handler sees null names.
                string DownloadLoc = null;
                string tcXMLFileName = null;

                try
                {
                    if (TwoTier)
                    {
                        // The direct path takes ref tcXMLFileName right after the four settlement
                        // filters and ref DownloadLoc right after tdEndDate. The client path takes
                        // both as leading out arguments. Keep this mapping when editing either
                        // call.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getClientBillExportList(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnDatasessionid, tcClientcode, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, ref tcXMLFileName, tnEntireDates, tdStartDate, tdEndDate, ref DownloadLoc, tnIgnoreConfirm, objClientBillFilterCriteria, OptionType, tnProductcode);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getClientBillExportList(out tcXMLFileName, out DownloadLoc, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnDatasessionid, tcClientcode, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, objClientBillFilterCriteria, OptionType, tnProductcode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The array order is mResult, tcXMLFileName, DownloadLoc, matching the order
                    // in which both calls receive the two names.
                    if (getClientBillExportListCompleted != null)
                        getClientBillExportListCompleted(this, new getClientBillExportListCompletedEventArgs(new object[] { mResult, tcXMLFileName, DownloadLoc }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetClientBillEntireBillRptAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, int tnProductcode, object userState = null)
        {
            // Returns a string result with five side outputs: two lists, an XML file name and the
            // CashBill and DerivateBill flags.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                List<GetSebiRegJurisdiction> listSebiRegno = null;
                List<CashTransactionSegSC> listSummaryInfo = null;
                // Starts as string.Empty, not null, so after a failure the handler sees an empty
                // name.
                string XmlFilename = string.Empty;
                bool CashBill = false;
                bool DerivateBill = false;
                string mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // This direct path ends with a single trailing 1 that the client path does
                        // not send. It takes ref XmlFilename between tnIgnoreConfirm and
                        // OptionType, while the client path takes all five outputs as leading out
                        // arguments: the lists, then the file name, then the flags.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetClientBillEntireBillRpt(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, ref listSebiRegno, ref listSummaryInfo, tnIgnoreConfirm, ref XmlFilename, OptionType, ref CashBill, ref DerivateBill, tnProductcode, 1);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetClientBillEntireBillRpt(out listSebiRegno, out listSummaryInfo, out XmlFilename, out CashBill, out DerivateBill, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, tnProductcode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The array order is mResult, listSebiRegno, listSummaryInfo, XmlFilename,
                    // CashBill, DerivateBill. Unlike ExportClientBillRptCompleted, the file name
                    // sits between the lists and the flags, so shared handler code cannot index
                    // the two arrays the same way.
                    if (GetClientBillEntireBillRptCompleted != null)
                        GetClientBillEntireBillRptCompleted(this, new GetClientBillEntireBillRptCompletedEventArgs(new object[] { mResult, listSebiRegno, listSummaryInfo, XmlFilename, CashBill, DerivateBill }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetClientBillDosReportAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, int tnProductcode, int tnPageSkipPerClient, object userState = null)
        {
            // Besides the bill-selection inputs, this call takes output settings such as
            // ctxtFilename, tnCopies and tnPageSkipPerClient. It returns a clsZipFile plus one
            // list.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                // The only side output. The direct path takes it by ref right after tdEndDate, and
                // the client path takes it as the first out argument.
                List<GetSebiRegJurisdiction> lstSebiRegino = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetClientBillDosReport(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, ref lstSebiRegino, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, tnProductcode, tnPageSkipPerClient);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        // Apart from the leading out list, the inputs follow the same order as the
                        // direct call, from tnEntireexchange through tnPageSkipPerClient.
                        mResult = client.GetClientBillDosReport(out lstSebiRegino, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, tnProductcode, tnPageSkipPerClient);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // A two-element array: the zip result, then lstSebiRegino, which is null if
                    // the call threw before assigning it.
                    if (GetClientBillDosReportCompleted != null)
                        GetClientBillDosReportCompleted(this, new GetClientBillDosReportCompletedEventArgs(new object[] { mResult, lstSebiRegino }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetDosCTCLTerminalAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null)
        {
            // Shares its four inputs and its two outputs, a clsZipFile and p_OutputType, with
            // getDosInstMastAsync. Only the operation and the event differ.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                // Defaults to string.Empty, so the handler gets an empty output type, not null,
                // when the call fails.
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // The direct path takes p_OutputType as the last argument, by ref, while
                        // the client path takes it first, as out.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosCTCLTerminal(tcfilename, tncopies, tnFileType, tcFirmname, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosCTCLTerminal(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The array carries mResult, then p_OutputType. Every DOS method below that
                    // returns an output type uses this same layout.
                    if (GetDosCTCLTerminalCompleted != null)
                        GetDosCTCLTerminalCompleted(this, new GetDosCTCLTerminalCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getDosInstMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null)
        {
            // Mirrors GetDosCTCLTerminalAsync step for step, with a different service operation
            // and completion event.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getDosInstMast(tcfilename, tncopies, tnFileType, tcFirmname, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDosInstMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Raised even on failure, with mResult null, p_OutputType empty and the
                    // exception set.
                    if (getDosInstMastCompleted != null)
                        getDosInstMastCompleted(this, new getDosInstMastCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getBranchwiseExpenseAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear, object userState = null)
        {
            // Takes a date range, firm and backend settings, filter strings and PreFinancialYear,
            // and returns only a clsZipFile. With no side output, both paths receive the same
            // twelve arguments in the same order.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getBranchwiseExpense(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getBranchwiseExpense(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // A one-element array, like the Dat file methods. mResult is null after a
                    // failure.
                    if (getBranchwiseExpenseCompleted != null)
                        getBranchwiseExpenseCompleted(this, new getBranchwiseExpenseCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetDosSlipMasterAsync(string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname, object userState = null)
        {
            // Adds depository and slip-type selection inputs to the DOS output pattern and returns
            // a clsZipFile together with p_OutputType.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // p_OutputType is again last and by ref on the direct path, and first and
                        // out on the client path. The eight inputs keep the same relative order on
                        // both.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosSlipMaster(ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype, tcFirmname, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosSlipMaster(out p_OutputType, ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype, tcFirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (GetDosSlipMasterCompleted != null)
                        GetDosSlipMasterCompleted(this, new GetDosSlipMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getEmailFaxAutomateGridAsync(string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null)
        {
            // Same DOS output pattern, with sixteen inputs covering the alphabetic and
            // company-name ranges, UDSstr, copy and file-type settings and several integer
            // selection switches.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // The run of int switches from redAlpha through chkAlphaSel must stay in
                        // identical order on both paths. The compiler cannot catch a swap between
                        // arguments of the same type.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getEmailFaxAutomateGrid(tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getEmailFaxAutomateGrid(out p_OutputType, tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The handler gets mResult and p_OutputType, in the same layout as the other
                    // DOS methods.
                    if (getEmailFaxAutomateGridCompleted != null)
                        getEmailFaxAutomateGridCompleted(this, new getEmailFaxAutomateGridCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getDosBankrecoAsync(string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear, object userState = null)
        {
            // Returns a clsZipFile and p_OutputType for the given bank code, bank name, opening
            // date and tnRecomade value, together with print setup flags and PreFinancialYear.
            Task.Factory.StartNew(() =>
            {
                MyServiceClient client;
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // As in the other DOS methods, p_OutputType is the trailing ref argument
                        // here and the leading out argument on the client path. The two bool setup
                        // flags sit between tcFirmname and PreFinancialYear on both.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getDosBankreco(tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDosBankreco(out p_OutputType, tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The handler gets mResult and p_OutputType in that order, plus any exception
                    // and the caller's userState unchanged.
                    if (getDosBankrecoCompleted != null)
                        getDosBankrecoCompleted(this, new getDosBankrecoCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }
    }
}
