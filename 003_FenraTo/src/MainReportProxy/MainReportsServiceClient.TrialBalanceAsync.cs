/*
 * Runs report operations in the background and reports each one back on the WPF UI thread through
 * a matching Completed event. Each method queues a thread-pool work item. When TwoTier is true,
 * that item calls a business-logic class in-process with CurrentUserObj; otherwise it gets a
 * client from ServiceFactory and calls the synchronous operation of the same name. Any exception
 * from that call is held rather than thrown. The result or error is then posted with
 * Dispatcher.BeginInvoke, so handlers run on the UI thread. Callers attach a handler to the
 * Completed event and can pass userState to tell overlapping calls apart, because completions may
 * arrive in any order.
 */
namespace FenraTo.MainReportProxy {
    using System.Diagnostics;
    using System;
    using System.Xml.Serialization;
    using System.ServiceModel;
    using Model;
    using System.Collections.Generic;
    using System.Data;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        
        /// <summary>
        /// Returns at once, and the contract file arrives later through
        /// ContdigitalclifilterCompleted. The parameters are captured by the delegate and read on
        /// the worker thread, so the call uses the values passed at the moment of the call.
        /// userState is not inspected here and is handed back unchanged in the event args.
        /// </summary>
        public void ContdigitalclifilterAsync(System.DateTime tdTransactiondate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, string tcDigitalprovider, int tnPrintonlybounced, int tnPrintonlyFailures, string tcCashsettlementfilter, string tcFosettlementfilter, int tnIgnoreeconfirm, int tnIgnoreFamily, int tnMergecontract, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, string tcFileLocation, int tnIgnoreinstitution, int tnSegment, object userState = null) {
            // Queues the work on a thread-pool thread so the UI thread is not blocked while the
            // report is built. Several calls can be in flight at once and can finish in any order.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                // Holds any exception from either path so it can be delivered through the event
                // instead of escaping on the pool thread.
                System.Exception error = null;
                // Assigned only when the call returns, so after an exception the event still
                // fires, with a null result.
                Model.clsZipFile result = null;
                try {
                    // Any value other than true takes the service path. In the two-tier branch the
                    // contracts business class runs in this process with CurrentUserObj as its
                    // user context, and it gets the same arguments in the same order as the remote
                    // operation.
                    if ((this.TwoTier == true)) {
                        result = new BLL.bllContracts(CurrentUserObj).Contdigitalclifilter(tdTransactiondate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tcDigitalprovider, tnPrintonlybounced, tnPrintonlyFailures, tcCashsettlementfilter, tcFosettlementfilter, tnIgnoreeconfirm, tnIgnoreFamily, tnMergecontract, tnEntirecontract, tnStartcontractno, tnEndcontractno, tcContractselfilter, tnIgnoresubbroker, tcFileLocation, tnIgnoreinstitution, tnSegment);
                    } else {
                        // The client comes from ServiceFactory rather than from this instance, and
                        // its synchronous Contdigitalclifilter is called on the worker thread.
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.Contdigitalclifilter(tdTransactiondate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tcDigitalprovider, tnPrintonlybounced, tnPrintonlyFailures, tcCashsettlementfilter, tcFosettlementfilter, tnIgnoreeconfirm, tnIgnoreFamily, tnMergecontract, tnEntirecontract, tnStartcontractno, tnEndcontractno, tcContractselfilter, tnIgnoresubbroker, tcFileLocation, tnIgnoreinstitution, tnSegment);
                    }
                } catch (System.Exception e) {
                    // Every exception type is caught, including one raised while the client is
                    // obtained, so a failure in either branch reaches the handler as Error.
                    error = e;
                }
                // Posts the completion to the WPF dispatcher so handlers may touch UI elements.
                // This step lies outside the try, so it needs Application.Current to exist, and a
                // failure here is not captured into error. BeginInvoke returns at once, so the
                // worker ends without waiting for the handlers.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    // The handler list is read on the UI thread when the posted delegate runs. A
                    // handler attached after the call started but before dispatch still gets this
                    // result; with no handler the result is dropped.
                    if (this.ContdigitalclifilterCompleted != null) {
                        // The results array has a single element, the zip result. cancelled is
                        // always false because these methods offer no way to cancel.
                        this.ContdigitalclifilterCompleted(this, new ContdigitalclifilterCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));
                
            });
        }

        /// <summary>
        /// Follows the same pattern as ContdigitalclifilterAsync, but the operation also yields an
        /// XML file name, so the completion carries two values. _SelectedSettle is a list reference
        /// captured by the delegate, so changes the caller makes to it before the worker runs are
        /// seen by the call.
        /// </summary>
        public void derivativescontractAsync(string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, string ReportType, List<getSettlementMaster> _SelectedSettle, string cLdParam1, string cLdParam2, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                // Starts empty, so if the call fails before setting the out value, the event
                // reports an empty name rather than null.
                string lcXmlFileName = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        var ds = new DataSet();
                        // The in-process call also returns a DataSet through ds, but only result
                        // and the file name go to the event. cLdParam1, cLdParam2, DataString,
                        // FinancialYear and FirmNumber are sent only on the service path, not to
                        // the business class.
                        result = new BLL.bllContracts(CurrentUserObj).derivativescontract(tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, ReportType, _SelectedSettle, tnIgnoreinstitution, out ds, out lcXmlFileName);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // The remote proxy takes the out file name as its first argument, while
                        // the business class takes it last.
                        result = client.derivativescontract(out lcXmlFileName, tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, ReportType, _SelectedSettle, cLdParam1, cLdParam2, DataString, FinancialYear, FirmNumber, tnIgnoreinstitution);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.derivativescontractCompleted != null) {
                        // Packs the zip result first and the XML file name second, so the event
                        // args receive both values in that order.
                        this.derivativescontractCompleted(this, new derivativescontractCompletedEventArgs(new object[] { result, lcXmlFileName }, error, false, userState));
                    }
                }));
                
            });
        }

        /// <summary>
        /// OptionType goes unchanged to the trial-balance business class in two-tier mode, or to
        /// the remote getTrialBalanceDetails otherwise.
        /// </summary>
        public void getTrialBalanceDetailsAsync(string OptionType, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getTrialBalanceDetails(OptionType);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getTrialBalanceDetails(OptionType);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                // Completion is raised even when the call failed. Handlers then see the exception
                // through the event args' Error property and a null result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getTrialBalanceDetailsCompleted != null) {
                        this.getTrialBalanceDetailsCompleted(this, new getTrialBalanceDetailsCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }
        
        /// <summary>
        /// The two paths pass different arguments here, as noted below. A change to the argument
        /// list must therefore be made on both branches separately.
        /// </summary>
        public void getFinancialsummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        // The in-process call gets an empty string in place of gcTelnoFen, plus an
                        // extra trailing argument of 1 that the remote operation does not take.
                        // The caller's gcTelnoFen therefore reaches only the service path.
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, "", lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts, tnClubmarginaccounts, PreFinancialYear, tnIgnoreSubBroker, 1);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // On this path gcTelnoFen is passed through as given.
                        result = client.getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts, tnClubmarginaccounts, PreFinancialYear, tnIgnoreSubBroker);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getFinancialsummaryCompleted != null) {
                        this.getFinancialsummaryCompleted(this, new getFinancialsummaryCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }

        /// <summary>
        /// As in getFinancialsummaryAsync, gcTelnoFen is replaced by an empty string in two-tier
        /// mode. Note the differing case: the business method is getFinforsummary, while the remote
        /// operation is getFinforSummary.
        /// </summary>
        public void getFinforSummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getFinforsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, "", lcReportSelect, lcBalCheck, OptType);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // Sends both bill dates and the caller's gcTelnoFen unchanged.
                        result = client.getFinforSummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, OptType);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getFinforSummaryCompleted != null) {
                        this.getFinforSummaryCompleted(this, new getFinforSummaryCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }
        
        /// <summary>
        /// Every argument is passed through in the same order on both paths, with nothing
        /// substituted or added.
        /// </summary>
        public void getcurrentandfuturedrcrAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getcurrentandfuturedrcrCompleted != null) {
                        this.getcurrentandfuturedrcrCompleted(this, new getcurrentandfuturedrcrCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }

        /// <summary>
        /// The six exchange code strings are forwarded by position and share one type. Swapping two
        /// of them still compiles but changes which exchange each slot receives.
        /// </summary>
        public void getExchangewisedrcrAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        // The business class takes one more argument than the service, supplied
                        // here as false; the service path has no way to set it.
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput, PreFinancialYear, false);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput, PreFinancialYear);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getExchangewisedrcrCompleted != null) {
                        this.getExchangewisedrcrCompleted(this, new getExchangewisedrcrCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }

        /// <summary>
        /// The file-producing form of getExchangewisedrcrAsync. It adds an output file name, a copy
        /// count and layout flags. Unlike the summary methods, it passes every argument unchanged
        /// on both paths, gcTelnoFen included.
        /// </summary>
        public void getExchangewisedrcrDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, int tnIgnoreSubBrok, string PreFinancialYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getExchangewisedrcrDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, tnIgnoreSubBrok, PreFinancialYear);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getExchangewisedrcrDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, tnIgnoreSubBrok, PreFinancialYear);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    // With no handler attached, the produced file reference is discarded even
                    // though the work has already run.
                    if (this.getExchangewisedrcrDosFileCompleted != null) {
                        this.getExchangewisedrcrDosFileCompleted(this, new getExchangewisedrcrDosFileCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }

        /// <summary>
        /// The arguments start with tnDatasessionid rather than the date range, so their order
        /// differs from the other trial-balance methods; both paths here use this same order.
        /// </summary>
        public void getMultiFirmTrialAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput, lcBalCheck, PreFinancialYear);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput, lcBalCheck, PreFinancialYear);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getMultiFirmTrialCompleted != null) {
                        this.getMultiFirmTrialCompleted(this, new getMultiFirmTrialCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }
        
        public void getDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string tcProductcode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string ChkBreakup, string lcReportType, string PreFinancialYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if ((this.TwoTier == true)) {
                        // The in-process call ignores tcBackend and always passes the literal
                        // "Oracle", while the service path forwards the caller's tcBackend. A
                        // caller's choice of backend therefore takes effect only remotely.
                        result = new BLL.BLLTrialBalance(CurrentUserObj).getDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, "Oracle", tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tcProductcode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, ChkBreakup, lcReportType, PreFinancialYear);
                    } else {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        result = client.getDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tcProductcode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, ChkBreakup, lcReportType, PreFinancialYear);
                    }

                } catch (System.Exception e) {
                    error = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getDosFileCompleted != null) {
                        // The zip result is the only value delivered; unlike
                        // derivativescontractAsync, no file name is returned alongside it.
                        this.getDosFileCompleted(this, new getDosFileCompletedEventArgs(new object[] { result }, error, false, userState));
                    }
                }));

            });
        }
    }
}
