/*
 * Gives each main-reports operation an event-based asynchronous form that runs either in this
 * process or through the remote service, then reports back through a matching Completed event.
 * Every method queues a delegate on the application's WPF dispatcher and returns at once. That
 * delegate checks TwoTier and calls either a business-layer object built with CurrentUserObj or a
 * client made by ServiceFactory.CreateMainReportsClient. Any exception is caught and kept. A
 * second dispatcher post then raises the Completed event with the result values packed in an
 * object array, the kept exception and the caller's userState. Output values are gathered in
 * locals, so the business layer's ref parameters and the proxy's out parameters feed the same
 * event arguments.
 */
namespace FenraTo.MainReportProxy {
    using System;
    using System.Collections.Generic;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {

        /// <summary>
        /// Reinitialises payment batch tnBatch. The event array holds the zip result first and the
        /// xml file name second. If the call throws, mResult stays null, _Exception holds the
        /// error, and tcXmlfilename stays empty unless the callee had already written it.
        /// </summary>
        public void PaymentBatchReInitilizaionAsync(int tnBatch, object userState = null) {
            // The work is queued, not run here, so this method returns before the call is made.
            // The call itself runs later on the dispatcher's thread, when the queue reaches it.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                // Assigned only on the remote branch; a new client is made on every call.
                MainReportsServiceClient a;
                // Stays null when the call succeeds. It is handed to the event arguments as the
                // error, so a handler can tell a failure from an empty result.
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty rather than null, so the event always carries a string in its
                // second slot.
                string tcXmlfilename = string.Empty;

                try
                {
                    // TwoTier picks the path. When it is true, the business layer runs in this
                    // process with the current user. When it is false, the call goes through the
                    // service proxy.
                    if (TwoTier)
                    {
                        // The business layer fills tcXmlfilename through a ref parameter; the
                        // proxy below fills the same local through an out parameter.
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).PaymentBatchReInitilizaion(tnBatch, ref tcXmlfilename);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        // In this proxy signature the out file name comes after the batch number.
                        // Other proxy methods in this class put their out value first.
                        mResult = a.PaymentBatchReInitilizaion(tnBatch, out tcXmlfilename);
                    }
                }
                catch (Exception ex)
                {
                    // Catching every exception keeps the queued delegate from failing. The error
                    // reaches the Completed handler instead of being thrown to whoever called this
                    // method.
                    _Exception = ex;
                }

                // The event is raised from a separate dispatcher post. It therefore runs after
                // whatever was already queued ahead of it, not inside the delegate that made the
                // call.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    // With no handler attached, nothing is raised, and the result and any captured
                    // exception are not reported anywhere.
                    if (PaymentBatchReInitilizaionCompleted != null)
                        PaymentBatchReInitilizaionCompleted(this, new PaymentBatchReInitilizaionCompletedEventArgs(new object[] { mResult, tcXmlfilename }, _Exception, false, userState));
                }));
            })
            );
        }

        /// <summary>
        /// Sends an xml file name and a batch number, the same pair that
        /// PaymentBatchReInitilizaionAsync takes and reports, to SetPaymentBatchReInitilizaion on
        /// either path. The event carries only the returned string.
        /// </summary>
        public void SetPaymentBatchReInitilizaionAsync(string tcXmlfilename, int tnBatch, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                // Named p here but used exactly as a is used in the other methods: created per
                // call, remote branch only.
                MainReportsServiceClient p;
                Exception _Exception = null;
                // Starts empty, so a failed call reports an empty string together with the
                // exception.
                string mResult = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // Both paths take the file name before the batch number, so the argument
                        // order is the same for either branch.
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).SetPaymentBatchReInitilizaion(tcXmlfilename, tnBatch);
                    }
                    else
                    {
                        p = ServiceFactory.CreateMainReportsClient();
                        mResult = p.SetPaymentBatchReInitilizaion(tcXmlfilename, tnBatch);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Same two-step pattern as above: the Completed event fires in its own dispatcher
                // post, after the work delegate has finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (SetPaymentBatchReInitilizaionCompleted != null)
                        SetPaymentBatchReInitilizaionCompleted(this, new SetPaymentBatchReInitilizaionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
            );
        }

        /// <summary>
        /// Exports cheque details named by lstDetailsFile. The event array holds three values in
        /// this order: the zip result, the list of file paths and the batch result string.
        /// </summary>
        public void ChequeexportAsync(string lstDetailsFile, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Left null if the call fails before setting it, so a handler may receive a null
                // list whenever _Exception is set.
                List<string> FilePath = null;
                string vBatchResult = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // The business layer takes both outputs as trailing ref parameters after
                        // the input file name.
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).Chequeexport(lstDetailsFile, ref FilePath, ref vBatchResult);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        // The proxy puts FilePath before the input and vBatchResult after it. The
                        // object array below puts the two outputs back into one fixed order for
                        // either path.
                        mResult = a.Chequeexport(out FilePath, lstDetailsFile, out vBatchResult);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (ChequeexportCompleted != null)
                        ChequeexportCompleted(this, new ChequeexportCompletedEventArgs(new object[] { mResult, FilePath, vBatchResult }, _Exception, false, userState));
                }));
            })
            );
        }

        /// <summary>
        /// Builds a cheque zip from lstFiles, a List&lt;string&gt; of the same type that
        /// ChequeexportAsync reports as file paths. The event carries the single zip result.
        /// </summary>
        public void createChequeZipAsync(List<string> lstFiles, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // lstFiles is handed over as is, with no copy or check made here. How a
                        // null or empty list is handled is up to the callee.
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).createChequeZip(lstFiles);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.createChequeZip(lstFiles);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (createChequeZipCompleted != null)
                        createChequeZipCompleted(this, new createChequeZipCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
                );
        }

        /// <summary>
        /// Fetches cheque details for a date range plus two string filters. The dates are forwarded
        /// without any range check here, so a start date after the end date reaches the callee
        /// unchanged.
        /// </summary>
        public void getChequeDetailsAsync(DateTime ldStartDate, DateTime ldEndDate, string lcMainString, string lcOownCode, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // Both branches take the four arguments in the same order: start date, end
                        // date, then the two strings.
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).getChequeDetails(ldStartDate, ldEndDate, lcMainString, lcOownCode);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getChequeDetails(ldStartDate, ldEndDate, lcMainString, lcOownCode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getChequeDetailsCompleted != null)
                        getChequeDetailsCompleted(this, new getChequeDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
                );
        }

        /// <summary>
        /// Prints the given payment details using the layout, cheque, bank, pause and output
        /// options and a copy count, all forwarded unchanged. The event carries a list of zip
        /// results and a result string.
        /// </summary>
        public void PrintAsync(List<Model.PaymentDetailsSC> lst, string tcLayout, bool tnIsPlainCheque, bool tnPrintBankDetails, bool tnPause, string tcBankCode, string p_OutputType, string ctxtFileName, int tnCopies, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                // The only method here whose main result is a List<Model.clsZipFile> rather than a
                // single clsZipFile, so a handler must read the first slot as a list.
                List<Model.clsZipFile> mResult = null;
                string lcResult = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // In the business layer, lcResult is the trailing ref parameter, after
                        // tnCopies.
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).Print(lst, tcLayout, tnIsPlainCheque, tnPrintBankDetails, tnPause, tcBankCode, p_OutputType, ctxtFileName, tnCopies, ref lcResult);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        // In the proxy, lcResult is the leading out parameter. On either path it
                        // ends up in the second slot of the event array.
                        mResult = a.Print(out lcResult, lst, tcLayout, tnIsPlainCheque, tnPrintBankDetails, tnPause, tcBankCode, p_OutputType, ctxtFileName, tnCopies);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (PrintCompleted != null)
                        PrintCompleted(this, new PrintCompletedEventArgs(new object[] { mResult, lcResult }, _Exception, false, userState));
                }));

            })
            );
        }

        /// <summary>
        /// Fetches a physical register for a date range. In this process it uses BLLShareRegPhy
        /// instead of the payment business class used by the methods above.
        /// </summary>
        public void getPhysicalregisterAsync(DateTime tdStartDate, DateTime tdEndDate, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // A new BLLShareRegPhy is built on every call with CurrentUserObj; nothing
                        // is reused between calls.
                        mResult = new BLL.BLLShareRegPhy(CurrentUserObj).getPhysicalregister(tdStartDate, tdEndDate);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getPhysicalregister(tdStartDate, tdEndDate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getPhysicalregisterCompleted != null)
                        getPhysicalregisterCompleted(this, new getPhysicalregisterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
            );
        }

        /// <summary>
        /// Fetches margin details for a date range and an option type string. In this process it
        /// goes through bllTransactionBook.
        /// </summary>
        public void getMargindetailsAsync(DateTime tdStartdate, DateTime tdEnddate, string OptionTyp, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // OptionTyp is passed through unchanged; no value is checked or defaulted
                        // here.
                        mResult = new BLL.bllTransactionBook(CurrentUserObj).getMargindetails(tdStartdate, tdEnddate, OptionTyp);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getMargindetails(tdStartdate, tdEnddate, OptionTyp);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getMargindetailsCompleted != null)
                        getMargindetailsCompleted(this, new getMargindetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
            );
        }

        /// <summary>
        /// Produces a margin output for a date range, with a file type, copy count, file name and
        /// option type. The event array holds the zip result and p_OutputType, in that order.
        /// </summary>
        public void getDosMarginAsync(DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Here p_OutputType is filled by the callee, whereas PrintAsync passes a value of
                // that name in. It starts empty, so a failed call still reports a string.
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // The business layer takes p_OutputType as a trailing ref parameter.
                        mResult = new BLL.bllTransactionBook(CurrentUserObj).getDosMargin(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        // The proxy takes the same output as its leading out parameter, ahead of
                        // the dates.
                        mResult = a.getDosMargin(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getDosMarginCompleted != null)
                        getDosMarginCompleted(this, new getDosMarginCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));

            })
             );
        }

        /// <summary>
        /// Reports fund release for a client, batch number and set of dates. IsRaiseException is
        /// only forwarded to the callee; this method catches every exception either way and passes
        /// it to the event.
        /// </summary>
        public void getFundReleaseClientAsync(DateTime tdTrandate, DateTime tdVoucherDate, int tnBatchnumber, string tcClientcode, DateTime tdEndDate, bool IsRaiseException, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // The in-process method is geFundSecurtiClient and the remote one is
                        // getFundReleaseClient. Both take the same six arguments in the same order
                        // and feed the same event.
                        mResult = new BLL.bllTransactionBook(CurrentUserObj).geFundSecurtiClient(tdTrandate, tdVoucherDate, tnBatchnumber, tcClientcode, tdEndDate, IsRaiseException);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getFundReleaseClient(tdTrandate, tdVoucherDate, tnBatchnumber, tcClientcode, tdEndDate, IsRaiseException);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getFundReleaseClientCompleted != null)
                        getFundReleaseClientCompleted(this, new getFundReleaseClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
                );
        }

        /// <summary>
        /// Fetches an image result for ClientCode on tdTrandate. Both paths take the same two
        /// arguments in the same order.
        /// </summary>
        public void getImageSEBIAsync(DateTime tdTrandate, string ClientCode, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // bllTransactionBook serves this call as well as the margin and fund
                        // methods above.
                        mResult = new BLL.bllTransactionBook(CurrentUserObj).getImageSEBI(tdTrandate, ClientCode);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getImageSEBI(tdTrandate, ClientCode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getImageSEBICompleted != null)
                        getImageSEBICompleted(this, new getImageSEBICompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
                );
        }

        /// <summary>
        /// Passes the listsebi records to getBouncedRecordsPDF on either path and reports the
        /// single zip result.
        /// </summary>
        public void getBouncedRecordsPDFAsync(List<Model.ModSebiFlushClient> listsebi, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // The list goes through as is; an empty or null list is left for the
                        // callee to handle.
                        mResult = new BLL.bllTransactionBook(CurrentUserObj).getBouncedRecordsPDF(listsebi);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getBouncedRecordsPDF(listsebi);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getBouncedRecordsPDFCompleted != null)
                        getBouncedRecordsPDFCompleted(this, new getBouncedRecordsPDFCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
             );
        }

        /// <summary>
        /// Fetches branch codes for the caller named in CalledFrom. In this process it goes through
        /// bllSMSDetailReport.
        /// </summary>
        public void getBranchCodeAsync(string CalledFrom, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // CalledFrom is the only input and is forwarded unchanged on both
                        // branches.
                        mResult = new BLL.bllSMSDetailReport(CurrentUserObj).getBranchCode(CalledFrom);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getBranchCode(CalledFrom);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getBranchCodeCompleted != null)
                        getBranchCodeCompleted(this, new getBranchCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
                );
        }

        /// <summary>
        /// Takes no inputs except userState.
        /// </summary>
        public void getclientlistMainReportAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // In this process the method is getclientlist, while the remote one below
                        // is getclientlistMainReport. Both feed the same event.
                        mResult = new BLL.bllSMSDetailReport(CurrentUserObj).getclientlist();
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getclientlistMainReport();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getclientlistMainReportCompleted != null)
                        getclientlistMainReportCompleted(this, new getclientlistMainReportCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
            );
        }

        /// <summary>
        /// Fetches SMS detail report data using one parameter object. The object is forwarded
        /// whole, so every filter is carried inside it.
        /// </summary>
        public void getSMSDetailsAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // The same vmodSMSDetailReportparam instance is passed to the business
                        // layer; nothing here reads or changes it.
                        mResult = new BLL.bllSMSDetailReport(CurrentUserObj).getSMSDetails(vmodSMSDetailReportparam);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getSMSDetails(vmodSMSDetailReportparam);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getSMSDetailsCompleted != null)
                        getSMSDetailsCompleted(this, new getSMSDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })

                );
        }

        /// <summary>
        /// Takes the same parameter object as getSMSDetailsAsync but also returns p_OutputType,
        /// which goes in the event array after the zip result.
        /// </summary>
        public void DosSMSDetailsAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;

                try
                {
                    if (TwoTier)
                    {
                        // As with getDosMarginAsync, the business layer returns the output type
                        // through a trailing ref parameter.
                        mResult = new BLL.bllSMSDetailReport(CurrentUserObj).DosSMSDetails(vmodSMSDetailReportparam, ref p_OutputType);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        // The proxy returns it through a leading out parameter.
                        mResult = a.DosSMSDetails(out p_OutputType, vmodSMSDetailReportparam);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (DosSMSDetailsCompleted != null)
                        DosSMSDetailsCompleted(this, new DosSMSDetailsCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));

            })
                );

        }

        /// <summary>
        /// Fetches a zonal comparison selected by tcoption. In this process it goes through
        /// bllContractRegister.
        /// </summary>
        public void getZonalCompairDetailAsync(string tcoption, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // tcoption is the only input and is forwarded unchanged on both branches.
                        mResult = new BLL.bllContractRegister(CurrentUserObj).getZonalCompairDetail(tcoption);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getZonalCompairDetail(tcoption);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getZonalCompairDetailCompleted != null)
                        getZonalCompairDetailCompleted(this, new getZonalCompairDetailCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
            );
        }

        /// <summary>
        /// Forwards twenty-one report parameters, in one fixed order, to bllContractRegister or the
        /// service. Many neighbouring parameters share a type (ints next to ints, strings next to
        /// strings), so a swapped pair would still compile. The order here must therefore match
        /// both callees.
        /// </summary>
        public void getbrokdatecompareAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, DateTime tdPrevstartdate, DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                MainReportsServiceClient a;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The argument list must stay identical to the one on the remote branch
                        // below, or the two paths would compute different reports from the same
                        // inputs.
                        mResult = new BLL.bllContractRegister(CurrentUserObj).getbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter);
                    }
                    else
                    {
                        a = ServiceFactory.CreateMainReportsClient();
                        mResult = a.getbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                // The Completed event is raised in a later dispatcher post, and only with mResult.
                // None of the inputs are echoed back except through userState.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    // Any exception from either branch reaches the handler here and not the caller
                    // of getbrokdatecompareAsync.
                    if (getbrokdatecompareCompleted != null)
                        getbrokdatecompareCompleted(this, new getbrokdatecompareCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            })
            );
        }
    }
}
