/*
 * Gives the WPF client non-blocking versions of several system-support operations, each reporting
 * back through a matching Completed event instead of a return value. Every method starts a task
 * that either calls a BLL class in-process, when TwoTier is set, or calls the remote service
 * through a client from ServiceFactory. The result, or the exception that stopped it, is captured
 * inside the task. It is then handed to Application.Current.Dispatcher so the event is raised on
 * the UI thread. The methods share no state with each other beyond TwoTier, CurrentUserObj and the
 * event fields, and their calls may be made in any order or overlap.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using BLL;
using Model;

namespace FenraTo.SystemSupportProxy
{
    public partial class SystemSupportServiceClient : ClientBase<SystemSupportService>, SystemSupportService
    {
         /// <summary>
         /// Starts the client-detail lookup and returns at once; completion comes only through
         /// getClientFiltereddetailsCompleted. The three filter strings and listClients are
         /// captured by the lambda as they are, so a caller that changes listClients before the
         /// task runs changes what is sent.
         /// </summary>
         public void getClientFiltereddetailsAsync(string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, List<SendEmailClientDetails> listClients, object userState = null)
        {
            // The task body runs away from the calling thread, so nothing inside it may touch UI
            // objects directly; the dispatcher call below is the only route back.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Stays null when the call throws, so a handler reading the result must check the
                // exception first.
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    // TwoTier picks the path: true runs the business layer in this process with
                    // CurrentUserObj, false goes over the service. Both branches must yield the
                    // same result type, so a new operation needs its BLL method and its service
                    // method to agree.
                    if (TwoTier)
                    {
                        mResult = new bllSendEmail(CurrentUserObj).getClientFiltereddetails(lcBranchfilter, lcFamilyfilter, lcClientfilter, listClients);
                    }
                    else
                    {
                        // A fresh service client is obtained for each call, rather than this
                        // ClientBase instance's own channel being used.
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.getClientFiltereddetails(lcBranchfilter, lcFamilyfilter, lcClientfilter, listClients);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is kept, not rethrown, so a failure still raises the Completed
                    // event, carrying the exception and a null result, instead of going unobserved
                    // on the task.
                    _Exception = ex;
                }
                // BeginInvoke queues the event on the UI thread and does not wait, so the task
                // ends without blocking on the handler.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // With no subscriber the outcome, including any captured exception, is dropped
                    // silently; subscribe before calling if the result matters.
                    if (getClientFiltereddetailsCompleted != null)
                        getClientFiltereddetailsCompleted(this, new getClientFiltereddetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Sends a file upload request and reports a string result through
        /// ServerfileuploadCompleted. The source path, target file name and modSendEmail parameter
        /// go unchanged to whichever path TwoTier selects.
        /// </summary>
        public void ServerfileuploadAsync(string tcSourcefile, string tcFilename,modSendEmail param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // A string result here, so on failure the handler sees null rather than an empty
                // string.
                string mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process path uses bllSendEmail, the same class as the
                        // client-detail lookup above.
                        mResult = new bllSendEmail(CurrentUserObj).Serverfileupload(tcSourcefile, tcFilename,param);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.Serverfileupload(tcSourcefile, tcFilename,param);
                    }
                }
                catch (Exception ex)
                {
                    // Same pattern as above: the error travels to the handler with the null
                    // result.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ServerfileuploadCompleted != null)
                        ServerfileuploadCompleted(this, new ServerfileuploadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests internet trading volume for a date range, exchange filter and client code,
        /// reporting a clsZipFile through getInternetTradingvolumeCompleted. tnEntiredates and
        /// tnStrikepriceplusprem are plain ints passed through untouched; this method gives them no
        /// meaning.
        /// </summary>
        public void getInternetTradingvolumeAsync(int tnEntiredates, DateTime tdStartdate, DateTime tdEnddate, string tcExchangefilter, int tnStrikepriceplusprem,string tcClientCode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process path uses bllFirmLvlSecurity, and both paths receive the
                        // six arguments in the same order.
                        mResult = new bllFirmLvlSecurity(CurrentUserObj).getInternetTradingvolume(tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter,tnStrikepriceplusprem, tcClientCode);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.getInternetTradingvolume(tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnStrikepriceplusprem, tcClientCode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getInternetTradingvolumeCompleted != null)
                        getInternetTradingvolumeCompleted(this, new getInternetTradingvolumeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Like getInternetTradingvolumeAsync but also passes file type, copies and file name, and
        /// returns a second value, the output type string, alongside the clsZipFile.
        /// </summary>
        public void getDosInternetTradingvolumeAsync(int tnEntiredates, DateTime tdStartdate, DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                // Starts as string.Empty because the in-process call takes it by ref, which needs
                // an assigned variable; the remote call takes it as out and overwrites it.
                string p_OutputType = string.Empty;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // ref p_OutputType is the last argument here, while the remote call below
                        // takes it as the first argument, out; keep that difference in mind when
                        // changing either signature.
                        mResult = new bllFirmLvlSecurity(CurrentUserObj).getDosInternetTradingvolume(tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem, ref p_OutputType);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        // If this call throws, p_OutputType keeps string.Empty; on the in-process
                        // path it keeps whatever value was assigned before the throw.
                        mResult = service.getDosInternetTradingvolume(out p_OutputType,tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The results array has two slots, index 0 the clsZipFile and index 1 the
                    // output type, so the event-args class must read them in that order.
                    if (getDosInternetTradingvolumeCompleted != null)
                        getDosInternetTradingvolumeCompleted(this, new getDosInternetTradingvolumeCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Submits a list of ExchSpanMarginSC records and reports a clsZipFile through
        /// CALTATRAContractSCCompleted. The in-process call is GetCALTATRAContract while the remote
        /// call is CALTATRAContractSC, so renaming one does not rename the other.
        /// </summary>
        public void CALTATRAContractSCAsync(List<ExchSpanMarginSC> lstCALTATRAContract, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllImportExchange(CurrentUserObj).GetCALTATRAContract(lstCALTATRAContract);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.CALTATRAContractSC(lstCALTATRAContract);
                    }
                }
                catch (Exception ex)
                {
                    // Caught like the others, so a bad list surfaces as an exception in the event
                    // args, not as a crash of the task.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (CALTATRAContractSCCompleted != null)
                        CALTATRAContractSCCompleted(this, new CALTATRAContractSCCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
        /// <summary>
        /// Requests file import and export status for a date range, with tnTrandatechk passed
        /// through as an int, and reports through FileImpExpstatCompleted. Its event-args type is
        /// spelled FileImpExpstatCompletedEvenArgs, which must match that class's name exactly.
        /// </summary>
        public void FileImpExpstatAsync(int tnTrandatechk, DateTime tdStartdate, DateTime tdEnddate, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process path uses bllImportExchange, the same class as
                        // CALTATRAContractSCAsync.
                        mResult = new bllImportExchange(CurrentUserObj).FileImpExpstat(tnTrandatechk, tdStartdate, tdEnddate);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.FileImpExpstat(tnTrandatechk, tdStartdate, tdEnddate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (FileImpExpstatCompleted != null)
                        FileImpExpstatCompleted(this, new FileImpExpstatCompletedEvenArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Passes one modDirectPayoutparam object to the notional demat export and reports a
        /// clsZipFile through ExportNotionalDematCompleted.
        /// </summary>
        public void ExportNotionalDematAsync(modDirectPayoutparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllDirectPayout serves both this export and CtclExportAsync on the
                        // in-process path.
                        mResult = new bllDirectPayout(CurrentUserObj).ExportNotionalDemat(param);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.ExportNotionalDemat(param);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ExportNotionalDematCompleted != null)
                        ExportNotionalDematCompleted(this, new ExportNotionalDematCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Runs a CTCL export for an exchange and operation, with tnchkSuccessflag passed through
        /// unchanged, and reports a clsZipFile through CtclExportCompleted.
        /// </summary>
        public void CtclExportAsync(string tcExchange, string tcOperation, int tnchkSuccessflag, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllDirectPayout(CurrentUserObj).CtclExport(tcExchange, tcOperation, tnchkSuccessflag);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.CtclExport(tcExchange, tcOperation, tnchkSuccessflag);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (CtclExportCompleted != null)
                        CtclExportCompleted(this, new CtclExportCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Takes no inputs beyond userState; it fetches whatever the new-financial-year step
        /// returns and reports it through GetCreateNewFinancialYearCompleted.
        /// </summary>
        public void GetCreateNewFinancialYearAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllCreateNewFinancialYear backs this method, GetTestConnectionAsync and
                        // SetNewFinancialYearAsync on the in-process path.
                        mResult = new bllCreateNewFinancialYear(CurrentUserObj).GetCreateNewFinancialYear();
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.GetCreateNewFinancialYear();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (GetCreateNewFinancialYearCompleted != null)
                        GetCreateNewFinancialYearCompleted(this, new GetCreateNewFinancialYearCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Tests a connection with a user name, password and service name and reports a Boolean
        /// through GetTestConnectionCompleted. On the remote path these three strings are sent to
        /// the service as arguments.
        /// </summary>
        public void GetTestConnectionAsync(string vUserName, string vPassword, string vServiceName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Starts false, so a thrown exception reaches the handler as false plus the
                // exception; a handler that reads only the Boolean cannot tell a failed test from
                // a failed call.
                Boolean mResult = false;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllCreateNewFinancialYear(CurrentUserObj).GetTestConnection(vUserName, vPassword, vServiceName);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.GetTestConnection(vUserName, vPassword, vServiceName);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (GetTestConnectionCompleted != null)
                        GetTestConnectionCompleted(this, new GetTestConnectionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Sends a list of modCreateNewFinancialYear entries and reports a clsZipFile through
        /// SetNewFinancialYearCompleted. The list is captured by reference, so it should not be
        /// changed until the event fires.
        /// </summary>
        public void SetNewFinancialYearAsync(List<Model.SystemSupport.modCreateNewFinancialYear> vFile, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllCreateNewFinancialYear(CurrentUserObj).SetNewFinancialYear(vFile);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.SetNewFinancialYear(vFile);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SetNewFinancialYearCompleted != null)
                        SetNewFinancialYearCompleted(this, new SetNewFinancialYearCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Saves one modSystemConfigure object and reports the returned string through
        /// SetSystemConfigurationCompleted; null reaches the handler when the call fails.
        /// </summary>
        public void SetSystemConfigurationAsync(Model.SystemSupport.modSystemConfigure vSystemConfigure, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                String mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process path uses bllSystemConfigure, a class no other method
                        // here uses.
                        mResult = new bllSystemConfigure(CurrentUserObj).SetSystemConfiguration(vSystemConfigure);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.SetSystemConfiguration(vSystemConfigure);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SetSystemConfigurationCompleted != null)
                        SetSystemConfigurationCompleted(this, new SetSystemConfigurationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests SEBI MTF details with a long list of exchange, book type and settlement
        /// arguments for the primary, secondary, buy, T1 and square-off legs, and reports a
        /// clsZipFile through getSebiMTFDetailsCompleted. The arguments are positional only, so
        /// adding or reordering one means changing this signature, both calls below and every
        /// caller together.
        /// </summary>
        public void getSebiMTFDetailsAsync(int tnProductcode, string tcProducttype, DateTime tdTransactiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSecExchangecode, string tcSecBooktypecode, int tnSecSettlement, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecBuyExchangecode, string tcSecBuyBooktypecode, int tnSecBuySettlement, int tnIgnorePrevioustrades, DateTime tdPreviousdate, int tnPartialsquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process method is getSEBIMTFDetails while the remote one is
                        // getSebiMTFDetails; the casing differs, but both take the same twenty-two
                        // arguments in the same order.
                        mResult = new bllNBFCValuation(CurrentUserObj).getSEBIMTFDetails(tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktypecode, tnSettlement, tcSecExchangecode, tcSecBooktypecode, tnSecSettlement, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecBuyExchangecode, tcSecBuyBooktypecode, tnSecBuySettlement, tnIgnorePrevioustrades, tdPreviousdate, tnPartialsquareoff, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.getSebiMTFDetails(tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktypecode, tnSettlement, tcSecExchangecode, tcSecBooktypecode, tnSecSettlement, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecBuyExchangecode, tcSecBuyBooktypecode, tnSecBuySettlement, tnIgnorePrevioustrades, tdPreviousdate, tnPartialsquareoff, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getSebiMTFDetailsCompleted != null)
                        getSebiMTFDetailsCompleted(this, new getSebiMTFDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Exports SEBI MTF details and reports two values through ExportSebiMTFDetailsCompleted:
        /// the clsZipFile result and a second clsZipFile, loGrid, filled by the callee. As with
        /// getSebiMTFDetailsAsync, every argument is positional and must stay aligned across this
        /// signature and both calls.
        /// </summary>
        public void ExportSebiMTFDetailsAsync(int tnProductcode, string tcProducttype, DateTime tdTransactiondate, string tcOperation, string tcXmlFilename, double tnTotalfundsrequired, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecOperation, string tcBuySecExchangecode, string tcBuySecBooktypecode, int tnBuySecSettlement, DateTime tdMarketdate, int tnApplyelmrate, int tnNewformat, DateTime tdFinancedate, DateTime tdFinanceplusdate, int tnIncluderepledgestocks, int tnActualLedgermethod, string tcSqExchangecode, string tcSqBooktypecode, int tnSqSettlement, int tnIgnorePrevioustrades, DateTime tdPreviousdate, int tnPartialsquareoff, int tnUseAgreementnumber, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                // Left null unless the callee assigns it; the in-process call takes it by ref and
                // the remote call by out, both placed between tdFinancedate and tdFinanceplusdate
                // rather than at the end.
                Model.clsZipFile loGrid = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllNBFCValuation(CurrentUserObj).ExportSEBIMTFDetails(tnProductcode, tcProducttype, tdTransactiondate, tcOperation, tcXmlFilename, tnTotalfundsrequired, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecOperation, tcBuySecExchangecode, tcBuySecBooktypecode, tnBuySecSettlement, tdMarketdate, tnApplyelmrate, tnNewformat, tdFinancedate, ref loGrid, tdFinanceplusdate, tnIncluderepledgestocks, tnActualLedgermethod, tcSqExchangecode, tcSqBooktypecode, tnSqSettlement, tnIgnorePrevioustrades, tdPreviousdate, tnPartialsquareoff, tnUseAgreementnumber, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.ExportSebiMTFDetails(tnProductcode, tcProducttype, tdTransactiondate, tcOperation, tcXmlFilename, tnTotalfundsrequired, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecOperation, tcBuySecExchangecode, tcBuySecBooktypecode, tnBuySecSettlement, tdMarketdate, tnApplyelmrate, tnNewformat, tdFinancedate, out loGrid, tdFinanceplusdate, tnIncluderepledgestocks, tnActualLedgermethod, tcSqExchangecode, tcSqBooktypecode, tnSqSettlement, tnIgnorePrevioustrades, tdPreviousdate, tnPartialsquareoff, tnUseAgreementnumber, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Results go out as index 0 the main result and index 1 loGrid, so on failure
                    // both may be null alongside the exception.
                    if (ExportSebiMTFDetailsCompleted != null)
                        ExportSebiMTFDetailsCompleted(this, new ExportSebiMTFDetailsCompletedEventArgs(new object[] { mResult, loGrid }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Fetches the product master with no inputs and reports a clsZipFile through
        /// getProductMasterCompleted; the in-process path uses bllNBFCValuation like the two SEBI
        /// MTF methods.
        /// </summary>
        public void getProductMasterAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllNBFCValuation(CurrentUserObj).getProductMaster();
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.getProductMaster();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getProductMasterCompleted != null)
                        getProductMasterCompleted(this, new getProductMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests operator-wise security data for an operator and option type and reports a
        /// clsZipFile through getOperatorWiseSecurityCompleted.
        /// </summary>
        public void getOperatorWiseSecurityAsync(string Coperator, string OptionType, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllOperatorWiseSecurity(CurrentUserObj).getOperatorWiseSecurity(Coperator, OptionType);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.getOperatorWiseSecurity(Coperator, OptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getOperatorWiseSecurityCompleted != null)
                        getOperatorWiseSecurityCompleted(this, new getOperatorWiseSecurityCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests operator-wise details for an option type. The in-process call is
        /// getOperatorWiseDetail, singular, while the remote call is getOperatorWiseDetails.
        /// </summary>
        public void getOperatorWiseDetailsAsync(string OptionType, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllOperatorWiseSecurity(CurrentUserObj).getOperatorWiseDetail(OptionType);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.getOperatorWiseDetails(OptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getOperatorWiseDetailsCompleted != null)
                        getOperatorWiseDetailsCompleted(this, new getOperatorWiseDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Saves operator-wise data from a file name and option type and reports a string through
        /// SaveOperatorWiseDetailCompleted. The in-process call is named SaveOperatorWiseSecurity
        /// while the remote call is SaveOperatorWiseDetail, so the two must be kept in step by
        /// hand.
        /// </summary>
        public void SaveOperatorWiseDetailAsync(string tcFilename, string OptionType, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Null on failure, as with the other string-returning methods here.
                string mResult = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new bllOperatorWiseSecurity(CurrentUserObj).SaveOperatorWiseSecurity(tcFilename, OptionType);
                    }
                    else
                    {
                        var service = ServiceFactory.CreateSystemSupportClient();
                        mResult = service.SaveOperatorWiseDetail(tcFilename, OptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Like every method here, the Completed event is raised even when the save threw,
                // so handlers must treat a non-null exception as the outcome.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveOperatorWiseDetailCompleted != null)
                        SaveOperatorWiseDetailCompleted(this, new SaveOperatorWiseDetailCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
    }
}
