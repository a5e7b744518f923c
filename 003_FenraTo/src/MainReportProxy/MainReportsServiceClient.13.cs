using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading.Tasks;

namespace FenraTo.MainReportProxy
{
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        /// <summary>
        /// Each event stores its handlers in a separate delegate field rather than an auto-event.
        /// Subscribing and unsubscribing change only that field, so the code that raises the event
        /// must read the same field.
        /// </summary>
        public event EventHandler<SetPaymentBatchReInitilizaionCompletedEventArgs> SetPaymentBatchReInitilizaionCompleted
        {
            // Handlers are combined with +=. Adding the same handler twice makes it run twice per
            // completion, and -= removes only one of the copies.
            add { abzb += value; }
            remove { abzb -= value; }
        }

        /// <summary>
        /// Backed by abzc. Keep the pairing of each event with its own field unique, or one
        /// completion would reach another event's handlers.
        /// </summary>
        public event EventHandler<ExportExcBankAccBalCompletedEventArgs> ExportExcBankAccBalCompleted
        {
            add { abzc += value; }
            remove { abzc -= value; }
        }

        /// <summary>
        /// Backed by abzd.
        /// </summary>
        public event EventHandler<getPreFinancialYearCompletedEventArgs> getPreFinancialYearCompleted
        {
            add { abzd += value; }
            remove { abzd -= value; }
        }

        /// <summary>
        /// Backed by abze.
        /// </summary>
        public event EventHandler<SaveActiveflagCompletedEventArgs> SaveActiveflagCompleted
        {
            add { abze += value; }
            remove { abze -= value; }
        }

        /// <summary>
        /// Backed by abzf.
        /// </summary>
        public event EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted
        {
            add { abzf += value; }
            remove { abzf -= value; }
        }

        /// <summary>
        /// Backed by abzg. No Async starter for this event appears in this part of the class, so
        /// nothing here raises it.
        /// </summary>
        public event EventHandler<getSYDALIASuperSaverCompletedEventArgs> getSYDALIASuperSaverCompleted
        {
            add { abzg += value; }
            remove { abzg -= value; }
        }

        /// <summary>
        /// Starts the settlement-master request on the thread pool. userState is carried through
        /// untouched so the caller can tell overlapping requests apart when results arrive.
        /// </summary>
        public void getSettlementmasterAsync(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTranDate, object userState = null)
        {
            // All arguments, the caller's userState and this client are copied into one state
            // object before the work starts. The background action then reads only that object,
            // never the method parameters. A new argument must be added both here and as a field
            // on cer, or the worker never sees it.
            var state = new cer
            {
                tnAngleSelection = tnAngleSelection,
                tcExchangecode = tcExchangecode,
                tcBooktypecode = tcBooktypecode,
                tnSettlement = tnSettlement,
                tdTranDate = tdTranDate,
                userState = userState,
                ansl = this
            };
            // The returned Task is discarded, so the caller cannot await, cancel or observe this
            // request from here. The method returns as soon as the work is queued, and any outcome
            // has to come back through the code behind state.ansm.
            Task.Factory.StartNew(new Action(state.ansm));
        }

        /// <summary>
        /// Same pattern as getSettlementmasterAsync, but it takes a start and end date in place of
        /// the single tdTranDate. No ordering between the two dates is checked here.
        /// </summary>
        public void getSettlementmasterwithtwodatesAsync(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdstartdate, DateTime tdendDate, object userState = null)
        {
            var state = new cet
            {
                tnAngleSelection = tnAngleSelection,
                tcExchangecode = tcExchangecode,
                tcBooktypecode = tcBooktypecode,
                tnSettlement = tnSettlement,
                tdstartdate = tdstartdate,
                tdendDate = tdendDate,
                userState = userState,
                ansp = this
            };
            Task.Factory.StartNew(new Action(state.ansq));
        }

        /// <summary>
        /// Like getSettlementmasterAsync, with OtherFirmNumber added to the captured state. The
        /// value is passed along as given, including null or empty.
        /// </summary>
        public void getOtherFirmSettlementmasterAsync(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTranDate, string OtherFirmNumber, object userState = null)
        {
            var state = new cev
            {
                tnAngleSelection = tnAngleSelection,
                tcExchangecode = tcExchangecode,
                tcBooktypecode = tcBooktypecode,
                tnSettlement = tnSettlement,
                tdTranDate = tdTranDate,
                OtherFirmNumber = OtherFirmNumber,
                userState = userState,
                anst = this
            };
            Task.Factory.StartNew(new Action(state.ansu));
        }

        /// <summary>
        /// Queues the contract-note request with all sixteen filters captured. tnStartcontractno
        /// and tnEndcontractno are doubles and are passed on without any range check, so a start
        /// above the end reaches the worker unchanged.
        /// </summary>
        public void ContclifilterAsync(string tcClientfilter, DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCashClientFilter, string tcFutureClientFilter, string tcDigitalClientFilter, string tcNameFilter, object userState = null)
        {
            var state = new cex
            {
                tcClientfilter = tcClientfilter,
                tdTransactiondate = tdTransactiondate,
                tnPrintbouncedcontract = tnPrintbouncedcontract,
                tnOnlyfailures = tnOnlyfailures,
                tnAnglselection = tnAnglselection,
                tnEntirecontract = tnEntirecontract,
                tnStartcontractno = tnStartcontractno,
                tnEndcontractno = tnEndcontractno,
                tcContractselfilter = tcContractselfilter,
                tnIgnoresubbroker = tnIgnoresubbroker,
                tnIgnoreeconfirm = tnIgnoreeconfirm,
                tnIgnoreFamily = tnIgnoreFamily,
                tcCashClientFilter = tcCashClientFilter,
                tcFutureClientFilter = tcFutureClientFilter,
                tcDigitalClientFilter = tcDigitalClientFilter,
                tcNameFilter = tcNameFilter,
                userState = userState,
                ansx = this
            };
            Task.Factory.StartNew(new Action(state.ansy));
        }

        /// <summary>
        /// Digital contract-note request. tcFileLocation and the other strings are only copied into
        /// state here, with no validation or null handling on this side.
        /// </summary>
        public void ContdigitalclifilterAsync(DateTime tdTransactiondate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, string tcDigitalprovider, int tnPrintonlybounced, int tnPrintonlyFailures, string tcCashsettlementfilter, string tcFosettlementfilter, int tnIgnoreeconfirm, int tnIgnoreFamily, int tnMergecontract, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, string tcFileLocation, int tnIgnoreinstitution, int tnSegment, object userState = null)
        {
            var state = new cez
            {
                tdTransactiondate = tdTransactiondate,
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcClientfilter = tcClientfilter,
                tcClientnamefilter = tcClientnamefilter,
                tcDigitalprovider = tcDigitalprovider,
                tnPrintonlybounced = tnPrintonlybounced,
                tnPrintonlyFailures = tnPrintonlyFailures,
                tcCashsettlementfilter = tcCashsettlementfilter,
                tcFosettlementfilter = tcFosettlementfilter,
                tnIgnoreeconfirm = tnIgnoreeconfirm,
                tnIgnoreFamily = tnIgnoreFamily,
                tnMergecontract = tnMergecontract,
                tnEntirecontract = tnEntirecontract,
                tnStartcontractno = tnStartcontractno,
                tnEndcontractno = tnEndcontractno,
                tcContractselfilter = tcContractselfilter,
                tnIgnoresubbroker = tnIgnoresubbroker,
                tcFileLocation = tcFileLocation,
                tnIgnoreinstitution = tnIgnoreinstitution,
                tnSegment = tnSegment,
                userState = userState,
                antb = this
            };
            Task.Factory.StartNew(new Action(state.antc));
        }

        /// <summary>
        /// Only the trailing parameters have defaults: empty strings for the five text values, 0
        /// for tnIgnoreinstitution and null for userState. _SelectedSettle is held by reference, so
        /// changes the caller makes to that list before the worker reads it are visible to the
        /// worker.
        /// </summary>
        public void derivativescontractAsync(string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, string ReportType, List<Model.getSettlementMaster> _SelectedSettle, string cLdParam1 = "", string cLdParam2 = "", string DataString = "", string FinancialYear = "", string FirmNumber = "", int tnIgnoreinstitution = 0, object userState = null)
        {
            var state = new cfb
            {
                tcExchangecode = tcExchangecode,
                tcBooktypecode = tcBooktypecode,
                tcGroupName = tcGroupName,
                tnSettlement = tnSettlement,
                tcClientfilter = tcClientfilter,
                tdTransactiondate = tdTransactiondate,
                tnPrintbouncedcontract = tnPrintbouncedcontract,
                tnOnlyfailures = tnOnlyfailures,
                tnAnglselection = tnAnglselection,
                tlContbillcombine = tlContbillcombine,
                tcExchangeOperation = tcExchangeOperation,
                tcScripfilter = tcScripfilter,
                tnSortorder = tnSortorder,
                tnEntirecontract = tnEntirecontract,
                tnStartcontractno = tnStartcontractno,
                tnEndcontractno = tnEndcontractno,
                tnIgnoresubbroker = tnIgnoresubbroker,
                tnIgnoreeconfirm = tnIgnoreeconfirm,
                tnIgnoreFamily = tnIgnoreFamily,
                tcCliinstfilter = tcCliinstfilter,
                tcStartClientCode = tcStartClientCode,
                tcEndClientCode = tcEndClientCode,
                ReportType = ReportType,
                _SelectedSettle = _SelectedSettle,
                cLdParam1 = cLdParam1,
                cLdParam2 = cLdParam2,
                DataString = DataString,
                FinancialYear = FinancialYear,
                FirmNumber = FirmNumber,
                tnIgnoreinstitution = tnIgnoreinstitution,
                userState = userState,
                antf = this
            };
            Task.Factory.StartNew(new Action(state.antg));
        }

        /// <summary>
        /// The smallest request in this class. Only OptionType and userState travel with it.
        /// </summary>
        public void getTrialBalanceDetailsAsync(string OptionType, object userState = null)
        {
            var state = new cfd
            {
                OptionType = OptionType,
                userState = userState,
                antj = this
            };
            Task.Factory.StartNew(new Action(state.antk));
        }

        /// <summary>
        /// Financial-summary request with twenty-seven arguments. PreFinancialYear and
        /// tnIgnoreSubBroker are captured along with the rest, and all of them are copied into cff
        /// before the worker is created.
        /// </summary>
        public void getFinancialsummaryAsync(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker, object userState = null)
        {
            var state = new cff
            {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcBackend = tcBackend,
                tcDbfalias = tcDbfalias,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tnIgnorestartdate = tnIgnorestartdate,
                tnIgnoreExchange = tnIgnoreExchange,
                tcExchangecode = tcExchangecode,
                tnEntirebranch = tnEntirebranch,
                tcBranchcode = tcBranchcode,
                tcFirmFilter = tcFirmFilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                gcTelnoFen = gcTelnoFen,
                lcReportSelect = lcReportSelect,
                lcBalCheck = lcBalCheck,
                OptType = OptType,
                tnClubotheraccounts = tnClubotheraccounts,
                tnClubmarginaccounts = tnClubmarginaccounts,
                PreFinancialYear = PreFinancialYear,
                tnIgnoreSubBroker = tnIgnoreSubBroker,
                userState = userState,
                antn = this
            };
            // This request runs through a BackgroundWorker passed to Extended.Task, unlike every
            // other method here, which uses Task.Factory.StartNew. Keep that difference in mind
            // before switching either way, because the threading and completion behaviour follow
            // whichever path Extended.Task takes.
            BackgroundWorker worker = new BackgroundWorker();
            Extended.Task(worker, new Action(state.anto));
        }

        /// <summary>
        /// Like getFinancialsummaryAsync, but it adds the separate cash and F&amp;O bill dates and
        /// takes tnEntireexchange in place of tnIgnoreExchange. It runs on the thread pool rather
        /// than through a BackgroundWorker.
        /// </summary>
        public void getFinforSummaryAsync(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, DateTime tdCashBillDate, DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, object userState = null)
        {
            var state = new cfh
            {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcBackend = tcBackend,
                tcDbfalias = tcDbfalias,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tnEntireexchange = tnEntireexchange,
                tcExchangecode = tcExchangecode,
                tnEntirebranch = tnEntirebranch,
                tcBranchcode = tcBranchcode,
                tcFirmFilter = tcFirmFilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tdCashBillDate = tdCashBillDate,
                tdFoBillDate = tdFoBillDate,
                gcTelnoFen = gcTelnoFen,
                lcReportSelect = lcReportSelect,
                lcBalCheck = lcBalCheck,
                OptType = OptType,
                userState = userState,
                antr = this
            };
            Task.Factory.StartNew(new Action(state.ants));
        }

        /// <summary>
        /// Current and future debit/credit request. tdLastdate and tnIncludeholidays are captured
        /// alongside the start and end dates, and none of the three dates is compared or checked
        /// here.
        /// </summary>
        public void getcurrentandfuturedrcrAsync(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear, object userState = null)
        {
            var state = new cfj
            {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcBackend = tcBackend,
                tcDbfalias = tcDbfalias,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tdLastdate = tdLastdate,
                tnIgnoreExchange = tnIgnoreExchange,
                tcSegmentselection = tcSegmentselection,
                tcFirmFilter = tcFirmFilter,
                tcProductfilter = tcProductfilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntirebranch = tnEntirebranch,
                tcBranchfilter = tcBranchfilter,
                tnEntireexchange = tnEntireexchange,
                tcExchangecode = tcExchangecode,
                lcReportSelect = lcReportSelect,
                lcBalCheck = lcBalCheck,
                tnIncludeholidays = tnIncludeholidays,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                antv = this
            };
            Task.Factory.StartNew(new Action(state.antw));
        }

        /// <summary>
        /// Exchange-wise debit/credit request. It accepts up to six exchange codes in fixed
        /// positional parameters, so the order of the arguments decides which slot each code fills.
        /// </summary>
        public void getExchangewisedrcrAsync(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear, object userState = null)
        {
            var state = new cfl
            {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcBackend = tcBackend,
                tcClientfilter = tcClientfilter,
                tcFirmFilter = tcFirmFilter,
                tcProductfilter = tcProductfilter,
                tcFirstexchange = tcFirstexchange,
                tcSecondexchange = tcSecondexchange,
                tcThirdexchange = tcThirdexchange,
                tcFourthexchange = tcFourthexchange,
                tcFifthexchange = tcFifthexchange,
                tcSixthexchange = tcSixthexchange,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntirebranch = tnEntirebranch,
                tcBranchFilter = tcBranchFilter,
                tnIgnoreSubBrok = tnIgnoreSubBrok,
                tnReportOutput = tnReportOutput,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                antz = this
            };
            Task.Factory.StartNew(new Action(state.anua));
        }

        /// <summary>
        /// File-output variant of getExchangewisedrcrAsync. It adds the file name, copy count,
        /// report labels and setup flags to the same exchange and filter set, and none of them is
        /// checked before queuing.
        /// </summary>
        public void getExchangewisedrcrDosFileAsync(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, int tnIgnoreSubBrok, string PreFinancialYear, object userState = null)
        {
            var state = new cfn
            {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcBackend = tcBackend,
                tcClientfilter = tcClientfilter,
                tcFirmFilter = tcFirmFilter,
                tcProductfilter = tcProductfilter,
                tcFirstexchange = tcFirstexchange,
                tcSecondexchange = tcSecondexchange,
                tcThirdexchange = tcThirdexchange,
                tcFourthexchange = tcFourthexchange,
                tcFifthexchange = tcFifthexchange,
                tcSixthexchange = tcSixthexchange,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntirebranch = tnEntirebranch,
                tcBranchFilter = tcBranchFilter,
                ctxtFilename = ctxtFilename,
                tnCopies = tnCopies,
                gcTelnoFen = gcTelnoFen,
                lcReportSelect = lcReportSelect,
                BalanceCheck = BalanceCheck,
                gcSetupDate = gcSetupDate,
                gcSetupTime = gcSetupTime,
                lcReportNo = lcReportNo,
                _ChkBreakup = _ChkBreakup,
                lcReportType = lcReportType,
                tnIgnoreSubBrok = tnIgnoreSubBrok,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                anud = this
            };
            Task.Factory.StartNew(new Action(state.anue));
        }

        /// <summary>
        /// Multi-firm trial request. Note that tnDatasessionid comes first in this signature,
        /// unlike the other report methods, so positional callers must follow this order.
        /// </summary>
        public void getMultiFirmTrialAsync(int tnDatasessionid, DateTime tdStartdate, DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear, object userState = null)
        {
            var state = new cfp
            {
                tnDatasessionid = tnDatasessionid,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnAngleselection = tnAngleselection,
                tcDbfalias = tcDbfalias,
                tcBackend = tcBackend,
                tcHavingfilter = tcHavingfilter,
                tnGreaterthanzero = tnGreaterthanzero,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tcProductfilter = tcProductfilter,
                tcFirmFilter = tcFirmFilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntirebranch = tnEntirebranch,
                tcBranchFilter = tcBranchFilter,
                tnReportOutput = tnReportOutput,
                lcBalCheck = lcBalCheck,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                anuh = this
            };
            Task.Factory.StartNew(new Action(state.anui));
        }
    }
}
