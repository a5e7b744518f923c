#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        private sealed partial class fwv {
            /// <summary>
            /// Runs the journal voucher request and always posts one completion to the UI
            /// dispatcher, whether the call returned or threw. If Application.Current is null, the
            /// post throws on this thread and no completion is raised.
            /// </summary>
            public void Run() {
                // A new Completion per run holds this run's results. Two runs in flight never
                // share output fields.
                MyServiceClient.fwv.Completion completion = new MyServiceClient.fwv.Completion();
                completion.Request = this;
                // Start from known defaults. If the service throws before filling the output file
                // name, the handler sees an empty string rather than an unset field.
                completion._Exception = null;
                completion.mResult = null;
                completion.tcXMLFileName = string.Empty;
                try {
                    // Begin Service Method "getJournalVoucher"
                    if (avcm.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // A fresh remote client is built for every request.
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote signature puts the file name first as an out parameter. That
                        // argument order differs from the in-process call, so keep the two lists
                        // in step when parameters change.
                        completion.mResult = client.getJournalVoucher(out completion.tcXMLFileName, tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcFiltercriteria);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // Every exception is captured rather than rethrown. It reaches the handler
                    // through the event args, and mResult stays null in that case.
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            /// <summary>
            /// Carries one run's outcome from the worker to the UI thread. Request links back to
            /// the originating call so Raise can reach its event and userState.
            /// </summary>
            internal sealed class Completion {
                public MyServiceClient.fwv Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcXMLFileName;

                public void Raise() {
                    // The object[] order must match what getJournalVoucherCompletedEventArgs
                    // reads: result first, then file name. Cancelled is always false because
                    // nothing here cancels. If no handler is attached, the outcome, including any
                    // exception, is dropped.
                    if (Request.avcm.getJournalVoucherCompleted != null) Request.avcm.getJournalVoucherCompleted(Request.avcm, new getJournalVoucherCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for one getDosJournalVoucher request. The fields are read on the worker
        /// thread by Run, so they should not change once the request is queued.
        /// </summary>
        private sealed class DosJournalVoucherCall {
            public MyServiceClient Client;
            public int tnAngleSelection;
            public string tcMainString;
            public string tcSubString;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcFiltercriteria;
            /// <summary>
            /// userState is handed back unchanged in the completed event so the caller can match
            /// the result to its request.
            /// </summary>
            public object userState;

            /// <summary>
            /// Same pattern as the other calls: run in-process or remote, capture any exception,
            /// then raise on the dispatcher.
            /// </summary>
            public void Run() {
                MyServiceClient.DosJournalVoucherCall.Completion completion = new MyServiceClient.DosJournalVoucherCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // The output type defaults to empty so a failed call still hands the handler a
                // non-null string.
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "getDosJournalVoucher"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getDosJournalVoucher(out completion.p_OutputType, tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcfilename, tncopies, tnFileType, tcFiltercriteria);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosJournalVoucherCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    // The array order is result, then output type, matching
                    // getDosJournalVoucherCompletedEventArgs.
                    if (Request.Client.getDosJournalVoucherCompleted != null) Request.Client.getDosJournalVoucherCompleted(Request.Client, new getDosJournalVoucherCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for getForm10dbDatFiles. This call has no out or ref values, so the
        /// completion carries only the zip result.
        /// </summary>
        private sealed class Form10dbDatFilesCall {
            public MyServiceClient Client;
            public int angleselection;
            public int sortorder;
            public string ReportLocation;
            public string digitalprovider;
            public System.DateTime Enddate;
            public string tcExchangeOperation;
            public string DigitalFileName;
            public object userState;

            public void Run() {
                MyServiceClient.Form10dbDatFilesCall.Completion completion = new MyServiceClient.Form10dbDatFilesCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // Begin Service Method "getForm10dbDatFiles"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getForm10dbDatFiles(angleselection, sortorder, ReportLocation, digitalprovider, Enddate, tcExchangeOperation, DigitalFileName);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.Form10dbDatFilesCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    // The array has a single entry, which must match
                    // getForm10dbDatFilesCompletedEventArgs.
                    if (Request.Client.getForm10dbDatFilesCompleted != null) Request.Client.getForm10dbDatFilesCompleted(Request.Client, new getForm10dbDatFilesCompletedEventArgs(new object[] { mResult }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for getSTTClientList. The separate Fo start and end dates are passed
        /// alongside the main date range.
        /// </summary>
        private sealed class SttClientListCall {
            public MyServiceClient Client;
            public int tnAngleSelection;
            public int tnClientAngleSelection;
            public int tnSortingOrder;
            public string tcClientfilter;
            public string tcSubstring;
            public int tnEntireexchange;
            public string tcExchcode;
            public int tnEntireBooktype;
            public string tcBooktypecode;
            public int tnStartVallan;
            public int tnEndVallan;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcExchangeOperation;
            public int tnIgnoreconfirm;
            public System.DateTime tdFoStartdate;
            public System.DateTime tdFoenddate;
            public object userState;

            public void Run() {
                MyServiceClient.SttClientListCall.Completion completion = new MyServiceClient.SttClientListCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // The XML file name defaults to empty so a failed call still reports a string.
                completion.tcXMLFileName = string.Empty;
                try {
                    // Begin Service Method "getSTTClientList"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.getSTTClientList(out completion.tcXMLFileName, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.SttClientListCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcXMLFileName;

                public void Raise() {
                    // The array order is result, then XML file name.
                    if (Request.Client.getSTTClientListCompleted != null) Request.Client.getSTTClientListCompleted(Request.Client, new getSTTClientListCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for getSttcalculation, which returns two strings besides the zip: a file
        /// name and a member code.
        /// </summary>
        private sealed class SttCalculationCall {
            public MyServiceClient Client;
            public int tnAngleSelection;
            public int tnClientAngleSelection;
            public int tnSortingOrder;
            public string tcUDSManualClFilter;
            public string tcClientfilter;
            public string tcSubstring;
            public int tnEntireexchange;
            public string tcExchcode;
            public int tnEntireBooktype;
            public string tcBooktypecode;
            public int tnStartVallan;
            public int tnEndVallan;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcExchangeOperation;
            public int tnIgnoreconfirm;
            public string tcCSVName;
            public System.DateTime tdFoStartdate;
            public System.DateTime tdFoenddate;
            public object userState;

            public void Run() {
                MyServiceClient.SttCalculationCall.Completion completion = new MyServiceClient.SttCalculationCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // Both output strings start empty, so a failure leaves them empty rather than
                // null.
                completion.tcFileName = string.Empty;
                completion.tcMemberCode = string.Empty;
                try {
                    // Begin Service Method "getSttcalculation"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote method takes the same two values as the leading out
                        // arguments, in the same relative order.
                        completion.mResult = client.getSttcalculation(out completion.tcFileName, out completion.tcMemberCode, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tcCSVName, tdFoStartdate, tdFoenddate);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.SttCalculationCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string tcFileName;
                public string tcMemberCode;

                public void Raise() {
                    // The array order is result, file name, member code. It must match
                    // getSttcalculationCompletedEventArgs.
                    if (Request.Client.getSttcalculationCompleted != null) Request.Client.getSttcalculationCompleted(Request.Client, new getSttcalculationCompletedEventArgs(new object[] { mResult, tcFileName, tcMemberCode }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosSTTAnnexurePrintOut, which returns the zip plus an output type
        /// and a member code.
        /// </summary>
        private sealed class DosSttAnnexurePrintOutCall {
            public MyServiceClient Client;
            public int tnAngleSelection;
            public int tnClientAngleSelection;
            public int tnSortingOrder;
            public string tcUDSManualClFilter;
            public string tcClientfilter;
            public string tcSubstring;
            public int tnEntireexchange;
            public string tcExchcode;
            public int tnEntireBooktype;
            public string tcBooktypecode;
            public int tnStartVallan;
            public int tnEndVallan;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcSegment;
            public string tcExchangeOperation;
            public int tnIgnoreconfirm;
            public System.DateTime tdFoStartdate;
            public System.DateTime tdFoenddate;
            public object userState;

            public void Run() {
                MyServiceClient.DosSttAnnexurePrintOutCall.Completion completion = new MyServiceClient.DosSttAnnexurePrintOutCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                completion.tcMemberCode = string.Empty;
                try {
                    // Begin Service Method "GetDosSTTAnnexurePrintOut"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosSTTAnnexurePrintOut(out completion.p_OutputType, out completion.tcMemberCode, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcfilename, tncopies, tnFileType, tcSegment, tcExchangeOperation, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosSttAnnexurePrintOutCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;
                public string tcMemberCode;

                public void Raise() {
                    // The array order is result, output type, member code.
                    if (Request.Client.GetDosSTTAnnexurePrintOutCompleted != null) Request.Client.GetDosSTTAnnexurePrintOutCompleted(Request.Client, new GetDosSTTAnnexurePrintOutCompletedEventArgs(new object[] { mResult, p_OutputType, tcMemberCode }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetFinanceDematReport. Unlike the other calls, its result and output
        /// are string lists, not a zip file.
        /// </summary>
        private sealed class FinanceDematReportCall {
            public MyServiceClient Client;
            public Model.FinanceFilterCriteria objFinanceFilterCriteria;
            public Model.FinancialGridFilter objFinanceGridCriteria;
            public object userState;

            public void Run() {
                MyServiceClient.FinanceDematReportCall.Completion completion = new MyServiceClient.FinanceDematReportCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                // The default here is null rather than empty, because the output is a list.
                // Handlers must allow a null list when the call throws.
                completion.p_OutputType = null;
                try {
                    // Begin Service Method "GetFinanceDematReport"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetFinanceDematReport(out completion.p_OutputType, objFinanceFilterCriteria, objFinanceGridCriteria);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            /// <summary>
            /// The result and output types differ from the other completions.
            /// GetFinanceDematReportCompletedEventArgs must cast them as lists.
            /// </summary>
            internal sealed class Completion {
                public MyServiceClient.FinanceDematReportCall Request;
                public System.Exception _Exception;
                public System.Collections.Generic.List<string> mResult;
                public System.Collections.Generic.List<string> p_OutputType;

                public void Raise() {
                    if (Request.Client.GetFinanceDematReportCompleted != null) Request.Client.GetFinanceDematReportCompleted(Request.Client, new GetFinanceDematReportCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosExchangeObligation. The list fields are passed by reference to
        /// the service, so the caller should not mutate them while the request runs.
        /// </summary>
        private sealed class DosExchangeObligationCall {
            public MyServiceClient Client;
            public System.Collections.Generic.List<string> loExchange;
            public System.Collections.Generic.List<string> loSegmentPermitted;
            public System.Collections.Generic.List<string> loExchangeOperation;
            public System.DateTime tdStartDate;
            public System.DateTime tdEndDate;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public int tnIncludeCustodian;
            public System.Collections.Generic.List<string> loWapOperation;
            public object userState;

            public void Run() {
                MyServiceClient.DosExchangeObligationCall.Completion completion = new MyServiceClient.DosExchangeObligationCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosExchangeObligation"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosExchangeObligation(out completion.p_OutputType, loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, tcfilename, tncopies, tnFileType, tnIncludeCustodian, loWapOperation);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosExchangeObligationCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetDosExchangeObligationCompleted != null) Request.Client.GetDosExchangeObligationCompleted(Request.Client, new GetDosExchangeObligationCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosNormalBrokerage. It has the same shape as
        /// DosDeliveryBrokerageCall but calls a different service method.
        /// </summary>
        private sealed class DosNormalBrokerageCall {
            public MyServiceClient Client;
            public string tcMainstring;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcStartCode;
            public string tcEndCode;
            public string tcOptionType;
            public object userState;

            public void Run() {
                MyServiceClient.DosNormalBrokerageCall.Completion completion = new MyServiceClient.DosNormalBrokerageCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosNormalBrokerage"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosNormalBrokerage(out completion.p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosNormalBrokerageCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetDosNormalBrokerageCompleted != null) Request.Client.GetDosNormalBrokerageCompleted(Request.Client, new GetDosNormalBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetMarginDosDeclaration. The many int flags are forwarded unchanged
        /// in a fixed order that both service signatures rely on.
        /// </summary>
        private sealed class MarginDosDeclarationCall {
            public MyServiceClient Client;
            public string tcDatasetFilenm;
            public string tcMainstring;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcStartCode;
            public string tcEndCode;
            public System.DateTime tdTransactionDate;
            public int tnCustomFormat;
            public int tnHairCutApply;
            public int tnPOA_Value;
            public int tnPPOA_Value;
            public int tnExposureMargin_Value;
            public int tnMasterAsAddition;
            public string tcOutputFormat;
            public int tnSortingOrder;
            public string tcSpecialMessage;
            public int tnLatestCircular;
            public object userState;

            public void Run() {
                MyServiceClient.MarginDosDeclarationCall.Completion completion = new MyServiceClient.MarginDosDeclarationCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetMarginDosDeclaration"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote call repeats the same input order after the leading out
                        // argument.
                        completion.mResult = client.GetMarginDosDeclaration(out completion.p_OutputType, tcDatasetFilenm, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tdTransactionDate, tnCustomFormat, tnHairCutApply, tnPOA_Value, tnPPOA_Value, tnExposureMargin_Value, tnMasterAsAddition, tcOutputFormat, tnSortingOrder, tcSpecialMessage, tnLatestCircular);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.MarginDosDeclarationCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetMarginDosDeclarationCompleted != null) Request.Client.GetMarginDosDeclarationCompleted(Request.Client, new GetMarginDosDeclarationCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosFamilyMaster.
        /// </summary>
        private sealed class DosFamilyMasterCall {
            public MyServiceClient Client;
            public string lcMainString;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcFirmname;
            public object userState;

            public void Run() {
                MyServiceClient.DosFamilyMasterCall.Completion completion = new MyServiceClient.DosFamilyMasterCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosFamilyMaster"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosFamilyMaster(out completion.p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosFamilyMasterCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetDosFamilyMasterCompleted != null) Request.Client.GetDosFamilyMasterCompleted(Request.Client, new GetDosFamilyMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosSubFamilyMaster. It is the family master call plus a sub
        /// string.
        /// </summary>
        private sealed class DosSubFamilyMasterCall {
            public MyServiceClient Client;
            public string lcMainString;
            public string lcSubString;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcFirmname;
            public object userState;

            public void Run() {
                MyServiceClient.DosSubFamilyMasterCall.Completion completion = new MyServiceClient.DosSubFamilyMasterCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosSubFamilyMaster"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosSubFamilyMaster(out completion.p_OutputType, lcMainString, lcSubString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosSubFamilyMasterCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetDosSubFamilyMasterCompleted != null) Request.Client.GetDosSubFamilyMasterCompleted(Request.Client, new GetDosSubFamilyMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosSetupAccountsMaster.
        /// </summary>
        private sealed class DosSetupAccountsMasterCall {
            public MyServiceClient Client;
            public string lcMainString;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcFirmname;
            public object userState;

            public void Run() {
                MyServiceClient.DosSetupAccountsMasterCall.Completion completion = new MyServiceClient.DosSetupAccountsMasterCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosSetupAccountsMaster"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosSetupAccountsMaster(out completion.p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosSetupAccountsMasterCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetDosSetupAccountsMasterCompleted != null) Request.Client.GetDosSetupAccountsMasterCompleted(Request.Client, new GetDosSetupAccountsMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        /// <summary>
        /// Argument bundle for GetDosDeliveryBrokerage. It has the same arguments as the normal
        /// brokerage call.
        /// </summary>
        private sealed class DosDeliveryBrokerageCall {
            public MyServiceClient Client;
            public string tcMainstring;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcStartCode;
            public string tcEndCode;
            public string tcOptionType;
            public object userState;

            public void Run() {
                MyServiceClient.DosDeliveryBrokerageCall.Completion completion = new MyServiceClient.DosDeliveryBrokerageCall.Completion();
                completion.Request = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosDeliveryBrokerage"
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        completion.mResult = client.GetDosDeliveryBrokerage(out completion.p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    completion._Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public MyServiceClient.DosDeliveryBrokerageCall Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public string p_OutputType;

                public void Raise() {
                    if (Request.Client.GetDosDeliveryBrokerageCompleted != null) Request.Client.GetDosDeliveryBrokerageCompleted(Request.Client, new GetDosDeliveryBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, Request.userState));
                }
            }
        }

        private sealed partial class fxx {
            /// <summary>
            /// Holds the arguments for one request. userState is the caller's token for matching
            /// results.
            /// </summary>
            public MyServiceClient Client;
            public string tcMainstring;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcStartCode;
            public string tcEndCode;
            public object userState;
        }
    }
}
#pragma warning restore 1591
