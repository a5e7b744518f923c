/*
 * Adds fire-and-forget variants of report operations to the WCF client. Each ...Async method
 * queues a task with Task.Factory.StartNew, and that task makes the blocking call on base.Channel
 * with the caller's arguments. The method returns before the call runs and keeps no reference to
 * the task. Whatever the channel call produces, including any out string p_OutputType, is dropped
 * inside the task. FiletoClszipSeq is the one member that hands data back to its caller.
 */
namespace FenraTo.ReportDataProxy {

    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {













        /// <summary>
        /// Returns as soon as the work is queued, so the caller cannot tell from here when or
        /// whether the portfolio file was produced.
        /// </summary>
        public void getPortfolioDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, bool Pdf, object userState = null) {
            // StartNew hands the delegate to the default scheduler, so the calling thread does not
            // wait for the service round trip.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out variable exists only to match the channel signature; its value goes out
                // of scope when the delegate ends.
                base.Channel.getPortfolioDosFile(out string p_OutputType, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, tnFileType, tncopies, tcfilename, tcOptionType, tcCriteria, Pdf);
            });
        }














        /// <summary>
        /// The 27 report values are passed positionally. Many of them share a type (int, string,
        /// DateTime), so swapping two arguments here would still compile but send the wrong
        /// filters.
        /// </summary>
        public void getClientAGTSReportAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleSelection, string tcMainString, string tcSubString, int tnIgnoreexchange, string tcHavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, string tcScripfilter, int tnNonemailclientonly, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getClientAGTSReport(out string p_OutputType, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleSelection, tcMainString, tcSubString, tnIgnoreexchange, tcHavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcProductfilter, tcScripfilter, tnNonemailclientonly, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
            });
        }

        /// <summary>
        /// The two DateTime arguments are value types copied into the closure, so the task uses the
        /// range passed at call time even if it starts later.
        /// </summary>
        public void getClientATGSEntirePDFAsync(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getClientATGSEntirePDF(out string p_OutputType, tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis);
            });
        }

        /// <summary>
        /// Unlike every other member here, this runs synchronously and returns the zip as a value.
        /// It does not go through base.Channel. It builds a new
        /// SolvoRa.Report.ReportService.MyService and calls it in the calling thread, so it
        /// blocks until the file is read and any exception reaches the caller directly.
        /// </summary>
        public Model.clsZipFile FiletoClszipSeq(string mZipFileLocation) {
            return new SolvoRa.Report.ReportService.MyService().FiletoClszip(mZipFileLocation);
        }

        /// <summary>
        /// This follows the same path as FiletoClszipSeq but goes through the remote channel, and
        /// the zip it returns is not kept. Only FiletoClszipSeq gives the caller the contents.
        /// </summary>
        public void FiletoClszipAsync(string mZipFileLocation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.FiletoClszip(mZipFileLocation);
            });
        }

        public void SebiMTFDatFilesAsync(Model.ModTurnoverSC _Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // SebiMTFDatFiles takes no out argument, so the delegate forwards only _Param.
                base.Channel.SebiMTFDatFiles(_Param);
            });
        }

        public void getEmailReportAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The SMS detail parameter model is the only input; the output type the service
                // reports is discarded.
                base.Channel.getEmailReport(out string p_OutputType, vmodSMSDetailReportparam);
            });
        }

        public void getNBFCLedgerStockAsync(Model.ModBankSumParamSC _Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Same pattern as the email report: a single model in, the out value ignored.
                base.Channel.getNBFCLedgerStock(out string p_OutputType, _Param);
            });
        }

        public void getCashDerFinPortRptAsync(Model.CashDerFinPortfolioSC _Param, Model.FinanceFilterCriteria objmod, Model.FinancialGridFilter objFilterOfGrid, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The three models go across in the order the channel declares them: report
                // parameters, finance filter criteria, then grid filter.
                base.Channel.getCashDerFinPortRpt(out string p_OutputType, _Param, objmod, objFilterOfGrid);
            });
        }

        public void getNSDLVoucherDetailsAsync(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, int tnFees, System.DateTime tdStartDt, System.DateTime tdEndDt, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Unlike six of the other channel calls here, getNSDLVoucherDetails has no out
                // argument. The seven values are forwarded in declaration order.
                base.Channel.getNSDLVoucherDetails(tcNSDL_CDSL, tcFinYear, tcVoucherNo, tcClientCode, tnFees, tdStartDt, tdEndDt);
            });
        }
    }
}
