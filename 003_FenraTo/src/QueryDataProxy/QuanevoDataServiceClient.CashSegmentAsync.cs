/*
 * Same background-then-dispatcher pattern for the cash segment, margin and bill summary
 * operations, written with anonymous delegates. Each method copies this into client and starts a
 * task whose body keeps its result, error and any extra outputs in its own locals. client.TwoTier
 * chooses between a BLL object built with client.CurrentUserObj and a fresh remote client from
 * ServiceFactory; a delegate posted at Normal priority then raises the matching Completed event.
 * Failures are caught and reported through the event args, and one method also writes them to the
 * error log first. Extra outputs come back through ref arguments locally and out arguments
 * remotely, and follow the result in the array given to the event args.
 */
namespace FenraTo.QueryDataProxy {
    using System;

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Runs getCashPlustTransaction and reports two values through
        /// getCashPlustTransactionCompleted: the clsZipFile result and the full path of the
        /// produced file.
        /// </summary>
        public void getCashPlustTransactionAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, object userState = null) {
            // The task body reads TwoTier, CurrentUserObj and the events through this reference to
            // the same instance, so changes made to those members before the task runs are seen.
            QuanevoDataServiceClient client = this;
            // Result, error and path are locals of this delegate, so concurrent calls never share
            // them. The method returns as soon as the task is queued.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty; the local route fills it through ref, the remote one through out,
                // and the handler receives it as the second result value.
                string tcFullFilePath = string.Empty;
                try {
                    if (client.TwoTier) {
                        // Locally the path is the last, ref argument, after all the filters.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getCashPlustTransDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcCashTransactiontype, tcFoTransactiontype, tlIgnorebroughtforward, tcClientfilter, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, ref tcFullFilePath);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely the path is the first, out argument, ahead of the filters, so
                        // the two calls differ in where it sits.
                        mResult = serviceClient.getCashPlustTransaction(out tcFullFilePath, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcCashTransactiontype, tcFoTransactiontype, tlIgnorebroughtforward, tcClientfilter, tcFirmFilter, tcProductfilter, tcScripFilter, OptType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Posted only after the try/catch has finished, so the delegate reads the final
                // mResult, tcFullFilePath and _Exception. Normal is the same priority BeginInvoke
                // uses when none is given.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        // Checked on the UI thread at dispatch time; with no subscriber the
                        // outcome is discarded.
                        if (client.getCashPlustTransactionCompleted != null) {
                            // Result first, path second. A failure shows in Error while mResult
                            // stays null.
                            client.getCashPlustTransactionCompleted.Invoke(client, new getCashPlustTransactionCompletedEventArgs(new object[] {mResult,
                                tcFullFilePath}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs getCashSegClientList with an angle selection, ordering, main string and firm
        /// filter, and raises getCashSegClientListCompleted with a three-value array laid out like
        /// that of getCashSegmentClientPDFListAsync.
        /// </summary>
        public void getCashSegClientListAsync(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile _ClientDet = null;
                string p_OutFile = string.Empty;
                try {
                    if (client.TwoTier) {
                        // Both routes take the four inputs in the same order and return one
                        // clsZipFile.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getCashSegmentClientList(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getCashSegClientList(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getCashSegClientListCompleted != null) {
                            client.getCashSegClientListCompleted.Invoke(client, new getCashSegClientListCompletedEventArgs(new object[] {mResult,
                                _ClientDet,
                                p_OutFile}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs getCashSegmentClientPDFList, which yields the clsZipFile result plus two more
        /// outputs, a second clsZipFile and an output file name; all three reach
        /// getCashSegmentClientPDFListCompleted in that order.
        /// </summary>
        public void getCashSegmentClientPDFListAsync(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile _ClientDet = null;
                string p_OutFile = string.Empty;
                try {
                    if (client.TwoTier) {
                        // Locally the two extra outputs are the last two ref arguments, after the
                        // four inputs.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getCashSegmentClientPDFList(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter, ref _ClientDet, ref p_OutFile);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely they are the first two out arguments, in the same order, ahead
                        // of the four inputs.
                        mResult = serviceClient.getCashSegmentClientPDFList(out _ClientDet, out p_OutFile, _Angleselection, _Ordercriteria, _MainString, _tcFirmFilter);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getCashSegmentClientPDFListCompleted != null) {
                            client.getCashSegmentClientPDFListCompleted.Invoke(client, new getCashSegmentClientPDFListCompletedEventArgs(new object[] {mResult,
                                _ClientDet,
                                p_OutFile}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs the company list lookup with an angle selection and filter and reports through
        /// getCompanylisttableCompleted.
        /// </summary>
        public void getCompanylisttableAsync(int tnAngleselection, string lcFilter, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        // The local method is spelled getcompanylisttable with a lower-case c; the
                        // remote one is getCompanylisttable.
                        mResult = new BLL.BLLClientwiseBrokerage(client.CurrentUserObj).getcompanylisttable(tnAngleselection, lcFilter);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getCompanylisttable(tnAngleselection, lcFilter);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getCompanylisttableCompleted != null) {
                            client.getCompanylisttableCompleted.Invoke(client, new getCompanylisttableCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Builds a report from a client code, the filter criteria object, the list parameters and
        /// an output type, and reports the clsZipFile through
        /// getGlobalNetPostionDosReportCompleted.
        /// </summary>
        public void getGlobalNetPostionDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashPlusFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutType, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        // Locally this is bllCashSegmentCumulative.getTransactionDetailsDosFile;
                        // the remote name is getGlobalNetPostionDosReport, spelled as it stands.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getTransactionDetailsDosFile(ClientCode, objCashPlusFilterCriteria, _listParam, tnReportOutType);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getGlobalNetPostionDosReport(ClientCode, objCashPlusFilterCriteria, _listParam, tnReportOutType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getGlobalNetPostionDosReportCompleted != null) {
                            client.getGlobalNetPostionDosReportCompleted.Invoke(client, new getGlobalNetPostionDosReportCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Builds the cash segment report file for a client code, filter criteria, list parameters,
        /// a client list and a client list file name, and reports through
        /// getCashSegmentDosReportCompleted.
        /// </summary>
        public void getCashSegmentDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        // Locally this is bllCashSegmentCumulative.getCashSegmentDosFile, with the
                        // same five arguments in the same order.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getCashSegmentDosFile(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getCashSegmentDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
                    }
                } catch (System.Exception ex) {
                    // Only this method in the file logs the failure, under the current user's name
                    // and financial year, before storing it. If the logging call itself throws,
                    // that exception leaves the task and no completion is posted.
                    AppControls.AppErrorWriter.WriteErrorLog(ex, client.CurrentUserObj.UserName, client.CurrentUserObj.FinancialYear);
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getCashSegmentDosReportCompleted != null) {
                            client.getCashSegmentDosReportCompleted.Invoke(client, new getCashSegmentDosReportCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Like getCashSegmentDosReportAsync but without the client list file name; reports through
        /// getCashSegCostBasisDosReportCompleted.
        /// </summary>
        public void getCashSegCostBasisDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        // Locally this is bllCashSegmentCumulative.getCashSegmentCostBasisDos.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getCashSegmentCostBasisDos(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getCashSegCostBasisDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getCashSegCostBasisDosReportCompleted != null) {
                            client.getCashSegCostBasisDosReportCompleted.Invoke(client, new getCashSegCostBasisDosReportCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs the cost basis query with exchange, book type, settlement, date, client, firm,
        /// market history and product filters and reports through
        /// getCashSegmentCostBasisDetailsCompleted.
        /// </summary>
        public void getCashSegmentCostBasisDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, int tnShowpendingtrades, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        // Locally this is bllCashSegmentCumulative.getCashSegmentCostBasis, taking
                        // the same arguments in the same order.
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getCashSegmentCostBasis(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, tcProductfilter, tnShowpendingtrades);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getCashSegmentCostBasisDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, tcProductfilter, tnShowpendingtrades);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getCashSegmentCostBasisDetailsCompleted != null) {
                            client.getCashSegmentCostBasisDetailsCompleted.Invoke(client, new getCashSegmentCostBasisDetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs getJobbingDelivery with the same name on both routes and reports the clsZipFile
        /// through getJobbingDeliveryCompleted.
        /// </summary>
        public void getJobbingDeliveryAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmFilter, string OptType, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getJobbingDelivery(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmFilter, OptType);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getJobbingDelivery(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmFilter, OptType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getJobbingDeliveryCompleted != null) {
                            client.getJobbingDeliveryCompleted.Invoke(client, new getJobbingDeliveryCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs derpossummary and reports two values through derpossummaryCompleted: the clsZipFile
        /// result and an XML file name produced by the call.
        /// </summary>
        public void derpossummaryAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, System.DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, System.DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, System.DateTime tdIlliquiddate, int tnAllSms, int tnCorporateCollateralfactor, int tnPickupltp, System.DateTime tdMarketdate, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty and is filled through ref locally or out remotely before it becomes
                // the second result value.
                string vXmlFileName = string.Empty;
                try {
                    if (client.TwoTier) {
                        // Locally the file name is a ref argument in the middle of the list, after
                        // tnCorporateCollateralfactor and before tnPickupltp and tdMarketdate; the
                        // class is bllFirmIntialMarginExposureCalculation.
                        mResult = new BLL.bllFirmIntialMarginExposureCalculation(client.CurrentUserObj).derpossummary(tnDatasessionid, tcExchangecode, tcBooktypecode, tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend, tnOnlyfofa, tdFinancedate, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount, tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks, tnMarginstock, tcSettlementfilter, tnIlliquidpickup, tdIlliquiddate, tnAllSms, tnCorporateCollateralfactor, ref vXmlFileName, tnPickupltp, tdMarketdate);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely the same name is the first, out argument, so every other
                        // argument sits one place later than in the local call.
                        mResult = serviceClient.derpossummary(out vXmlFileName, tnDatasessionid, tcExchangecode, tcBooktypecode, tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend, tnOnlyfofa, tdFinancedate, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount, tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks, tnMarginstock, tcSettlementfilter, tnIlliquidpickup, tdIlliquiddate, tnAllSms, tnCorporateCollateralfactor, tnPickupltp, tdMarketdate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.derpossummaryCompleted != null) {
                            client.derpossummaryCompleted.Invoke(client, new derpossummaryCompletedEventArgs(new object[] {mResult,
                                vXmlFileName}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs OmnenowRisklimitfile from a file path, XML file and version settings and reports
        /// the clsZipFile plus the produced risk file name through OmnenowRisklimitfileCompleted.
        /// </summary>
        public void OmnenowRisklimitfileAsync(string tcFilepath, string tcDeposxmlfile, string tcVersionnumber, bool tlOmnesysfile, string tcExchangeoperation, int tnIgnoreProvider, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string tcRiskfile = string.Empty;
                try {
                    if (client.TwoTier) {
                        // Locally the risk file name is the last, ref argument.
                        mResult = new BLL.bllFirmIntialMarginExposureCalculation(client.CurrentUserObj).OmnenowRisklimitfile(tcFilepath, tcDeposxmlfile, tcVersionnumber, tlOmnesysfile, tcExchangeoperation, tnIgnoreProvider, ref tcRiskfile);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely it is the first, out argument.
                        mResult = serviceClient.OmnenowRisklimitfile(out tcRiskfile, tcFilepath, tcDeposxmlfile, tcVersionnumber, tlOmnesysfile, tcExchangeoperation, tnIgnoreProvider);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.OmnenowRisklimitfileCompleted != null) {
                            client.OmnenowRisklimitfileCompleted.Invoke(client, new OmnenowRisklimitfileCompletedEventArgs(new object[] {mResult,
                                tcRiskfile}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs DosFONOPLFileCreation for a zip file name with copies, company, dates, exchange and
        /// output name, using the same method name on both routes, and reports through
        /// DosFONOPLFileCreationCompleted.
        /// </summary>
        public void DosFONOPLFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, string Exchange, string OutputFileName, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        mResult = new BLL.bllFirmIntialMarginExposureCalculation(client.CurrentUserObj).DosFONOPLFileCreation(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate, Exchange, OutputFileName);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.DosFONOPLFileCreation(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate, Exchange, OutputFileName);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.DosFONOPLFileCreationCompleted != null) {
                            client.DosFONOPLFileCreationCompleted.Invoke(client, new DosFONOPLFileCreationCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs the bill summary and reports two values through BillSummaryCompleted: the
        /// clsZipFile result and an integer count returned by the call, boxed into the result
        /// array.
        /// </summary>
        public void BillSummaryAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts at 0, so the handler sees 0 when a call fails before assigning it.
                int nCclposting = 0;
                try {
                    if (client.TwoTier) {
                        // Locally the method is bllBillSummary.Billsummary with a lower-case s;
                        // the count is a ref argument followed by an extra false flag that the
                        // remote call does not take.
                        mResult = new BLL.bllBillSummary(client.CurrentUserObj).Billsummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate, ref nCclposting, false);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely the count comes back as the last, out argument, unlike the
                        // other remote calls in this file, which put their outputs first.
                        mResult = serviceClient.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate, out nCclposting);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.BillSummaryCompleted != null) {
                            client.BillSummaryCompleted.Invoke(client, new BillSummaryCompletedEventArgs(new object[] {mResult,
                                nCclposting}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs DosBillSumFileCreation for a zip file name with copies, company and dates and
        /// reports through DosBillSumFileCreationCompleted.
        /// </summary>
        public void DosBillSumFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        // Locally this is bllBillSummary.DosBillSum, taking the same six arguments
                        // in the same order.
                        mResult = new BLL.bllBillSummary(client.CurrentUserObj).DosBillSum(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.DosBillSumFileCreation(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.DosBillSumFileCreationCompleted != null) {
                            client.DosBillSumFileCreationCompleted.Invoke(client, new DosBillSumFileCreationCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
        
        /// <summary>
        /// Runs getPortfolioposition for a date range with client, firm, market history and option
        /// type filters, using the same name on both routes, and reports through
        /// getPortfoliopositionCompleted.
        /// </summary>
        public void getPortfoliopositionAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string OptType, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier) {
                        mResult = new BLL.bllCashSegmentCumulative(client.CurrentUserObj).getPortfolioposition(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, OptType);
                    } else {
                        QuanevoDataServiceClient serviceClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = serviceClient.getPortfolioposition(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, OptType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    System.Windows.Threading.DispatcherPriority.Normal,
                    new System.Action(delegate {
                        if (client.getPortfoliopositionCompleted != null) {
                            client.getPortfoliopositionCompleted.Invoke(client, new getPortfoliopositionCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
    }
}
