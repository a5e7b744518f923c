/*
 * Runs seven report and margin-funding operations off the calling thread and reports each outcome
 * through a matching Completed event raised on the WPF dispatcher. Every Async method starts a
 * task that either calls a business-layer object built from CurrentUserObj in process, when
 * TwoTier is set, or creates a fresh service client through ServiceFactory and calls the
 * synchronous operation of the same name. Outputs land in locals captured by the task through ref
 * or out arguments. Any exception is caught and held instead of thrown. The locals and that
 * exception are then packed into an object array for the event args, with a cancelled flag of
 * false and the caller's userState, so a handler absent when the dispatched callback runs never
 * sees the result.
 */
namespace FenraTo.ServiceReference1 {
    public partial class Service1Client : System.ServiceModel.ClientBase<Service1>, Service1 {

        /// <summary>
        /// Returns as soon as the task is queued, so callers get nothing back directly. The result,
        /// two file outputs, the error text and seven string outputs arrive later through
        /// getDebtCredtAnalysisCompleted. The four trailing integers default to 0. userState
        /// defaults to null and is not used by the call itself; it only rides along into the event
        /// args so a handler can tell concurrent requests apart.
        /// </summary>
        public void getDebtCredtAnalysisAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, string p_Error, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, int tnIncludesetupaccount, int tnAgeingonTransactiondate, string tcBeneficiarydpid, string tcBeneficiarydpcode, string tcColumnHeader = "", string tcClientcode = "", int tnTplus2days = 0, int tnCreatedate = 0, int tnTransfermodeclearance = 0, int tnAgeinginallbucket = 0, object userState = null) {
            // The Task returned by StartNew is discarded, so callers cannot await or observe it;
            // completion and failure reach them only through the event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null on success and is the only failure signal handed on, because the
                // catch below swallows every exception.
                System.Exception _Exception = null;
                // The zip outputs start as null and must be assigned before the ref call and
                // before the final lambda reads them. If the call throws, the handler receives
                // null in these slots.
                Model.clsZipFile mResult = null;
                Model.clsZipFile ExportFile = null;
                Model.clsZipFile GridData = null;
                // The string outputs start as string.Empty rather than null, so a failed call
                // still fills all seven slots with strings.
                string tcCashpayindate = string.Empty;
                string tcFopayindate = string.Empty;
                string tcSebiageingdate = string.Empty;
                string tcSebiageingdateMalphodo = string.Empty;
                string tcCashpayindateMalphodo = string.Empty;
                string tcFopayindateMalphodo = string.Empty;
                string tcMalphodoExpFile = string.Empty;
                // Only assigned on the remote branch; a new client is created for each call and is
                // not kept on this instance.
                Service1Client client;

                try
                {
                    // TwoTier selects in-process execution: the business layer is called directly
                    // with the current user object instead of going through the service.
                    if (this.TwoTier)
                    {
                        // The business-layer signature takes its outputs as ref and in a different
                        // order from the service contract. Here ExportFile follows
                        // tnIncludepreviousyear and GridData follows tnTerminalcodejoin, so a new
                        // parameter has to be placed against each signature separately.
                        mResult = new BLL.bllService1(this.CurrentUserObj).getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, tnIncludepreviousyear, ref ExportFile, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, ref GridData, ref tcCashpayindate, ref tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, ref tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, ref tcSebiageingdateMalphodo, ref tcCashpayindateMalphodo, ref tcFopayindateMalphodo, ref tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket);
                    }
                    else
                    {
                        // A fresh client is built by ServiceFactory on every invocation rather
                        // than reusing this instance.
                        client = ServiceFactory.CreateService1Client();
                        // Here ExportFile and GridData are out arguments placed right after
                        // p_Error. p_Error is the method parameter captured by the closure, so the
                        // value written back through ref is the one packed into the event args
                        // below.
                        mResult = client.getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, out ExportFile, out GridData, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, out tcCashpayindate, out tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, out tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, out tcSebiageingdateMalphodo, out tcCashpayindateMalphodo, out tcFopayindateMalphodo, out tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket);
                    }
                }
                catch (System.Exception e) 
                {
                    // Failures from ServiceFactory, from constructing the business object or from
                    // the call itself all end here. Outputs assigned before the throw keep those
                    // values; the rest keep their initial defaults.
                    _Exception = e; 
                }
                // BeginInvoke posts the callback to the UI dispatcher and returns without waiting,
                // so handlers run on the UI thread, where they may touch controls, while the task
                // finishes immediately.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber, the outcome is dropped silently, including any captured
                    // exception.
                    if (this.getDebtCredtAnalysisCompleted != null)
                    {
                        // The array order is result, ExportFile, GridData, p_Error, then the seven
                        // strings in declaration order. The event args receive only this array, so
                        // position is how each value is identified. The cancelled flag is false
                        // because this path offers no cancellation.
                        this.getDebtCredtAnalysisCompleted(this, new getDebtCredtAnalysisCompletedEventArgs(new object[] { mResult, ExportFile, GridData, p_Error, tcCashpayindate, tcFopayindate, tcSebiageingdate, tcSebiageingdateMalphodo, tcCashpayindateMalphodo, tcFopayindateMalphodo, tcMalphodoExpFile }, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Follows the same flow and takes the same inputs as getDebtCredtAnalysisAsync, but calls
        /// Malphodo. Where that method ends with tnTransfermodeclearance and tnAgeinginallbucket,
        /// this one takes tnDefSqOff. Results arrive through MalphodoCompleted.
        /// </summary>
        public void MalphodoAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, string p_Error, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, int tnIncludesetupaccount, int tnAgeingonTransactiondate, string tcBeneficiarydpid, string tcBeneficiarydpcode, string tcColumnHeader = "", string tcClientcode = "", int tnTplus2days = 0, int tnCreatedate = 0, int tnDefSqOff = 0, object userState = null) {
            // As above, the task is not returned; results and failures surface only through
            // MalphodoCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile ExportFile = null;
                Model.clsZipFile GridData = null;
                string tcCashpayindate = string.Empty;
                string tcFopayindate = string.Empty;
                string tcSebiageingdate = string.Empty;
                string tcSebiageingdateMalphodo = string.Empty;
                string tcCashpayindateMalphodo = string.Empty;
                string tcFopayindateMalphodo = string.Empty;
                string tcMalphodoExpFile = string.Empty;
                Service1Client client;

                try
                {
                    // true runs Malphodo in process through bllService1; false sends it through a
                    // new service client.
                    if (this.TwoTier)
                    {
                        // As in the analysis wrapper, the in-process outputs are ref and ordered
                        // differently from the service call below, with tnDefSqOff passed last in
                        // both.
                        mResult = new BLL.bllService1(this.CurrentUserObj).Malphodo(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, tnIncludepreviousyear, ref ExportFile, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, ref GridData, ref tcCashpayindate, ref tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, ref tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, ref tcSebiageingdateMalphodo, ref tcCashpayindateMalphodo, ref tcFopayindateMalphodo, ref tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnDefSqOff);
                    }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        // ExportFile and GridData are out arguments right after p_Error, matching
                        // the service contract's order rather than the business layer's.
                        mResult = client.Malphodo(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, out ExportFile, out GridData, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, out tcCashpayindate, out tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, out tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, out tcSebiageingdateMalphodo, out tcCashpayindateMalphodo, out tcFopayindateMalphodo, out tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnDefSqOff);
                    }
                }
                catch (System.Exception e) 
                {
                    // Captured only; the method never rethrows, so the exception reaches callers
                    // only as part of the event args.
                    _Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // this is the owning Service1Client, the object that publishes the event.
                    if (this.MalphodoCompleted != null)
                    {
                        // Packs the same eleven slots in the same order as the
                        // getDebtCredtAnalysis wrapper, so a handler can read both arrays by the
                        // same indexes.
                        this.MalphodoCompleted(this, new MalphodoCompletedEventArgs(new object[] { mResult, ExportFile, GridData, p_Error, tcCashpayindate, tcFopayindate, tcSebiageingdate, tcSebiageingdateMalphodo, tcCashpayindateMalphodo, tcFopayindateMalphodo, tcMalphodoExpFile }, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Sebiblocknewpurchase has no error or file outputs, so the only value the event carries
        /// besides the exception is the zip result.
        /// </summary>
        public void SebiblocknewpurchaseAsync(string tcFirmfilter, string lcXmlFileName, string OptionName, int tnIgnoreprovider, System.DateTime tdFinancedate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Service1Client client;

                try
                {
                    // Same in-process versus service choice as the other wrappers.
                    if (this.TwoTier)
                    {
                        // Unlike the other methods here, the in-process path goes to
                        // bllLDClassLibrary rather than bllService1; the service path still goes
                        // through the Service1 contract.
                        mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).Sebiblocknewpurchase(tcFirmfilter, lcXmlFileName, OptionName, tnIgnoreprovider, tdFinancedate);
                    }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.Sebiblocknewpurchase(tcFirmfilter, lcXmlFileName, OptionName, tnIgnoreprovider, tdFinancedate);
                    }
                }
                catch (System.Exception e) 
                {
                    // If the call throws, mResult stays null and the handler gets that null
                    // alongside the exception.
                    _Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SebiblocknewpurchaseCompleted != null)
                    {
                        // A one-element array holding just the zip result.
                        this.SebiblocknewpurchaseCompleted(this, new SebiblocknewpurchaseCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Saves margin-funding data. The result is a string rather than a zip file, and p_Error is
        /// the only other output.
        /// </summary>
        public void LD_MarginFundingSaveAsync(System.DateTime tdStartdate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, int tnProductgroup, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Starts as null, so a call that throws leaves slot 0 null.
                string mResult = null;
                Service1Client client;

                try
                {
                    if (this.TwoTier)
                    {
                        // p_Error is passed by ref in the same position on both branches, and the
                        // two calls take identical argument lists.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_MarginFundingSave(tdStartdate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, lcXmlFileName, tnProductgroup, tcOptionType, ref p_Error);
                    }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.LD_MarginFundingSave(tdStartdate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, lcXmlFileName, tnProductgroup, tcOptionType, ref p_Error);
                    }
                }
                catch (System.Exception e) 
                {
                    // As elsewhere, the error text in p_Error and this exception are separate
                    // channels; a handler should check both.
                    _Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_MarginFundingSaveCompleted != null)
                    {
                        // Two slots: the returned string first, then p_Error as left by the call.
                        this.LD_MarginFundingSaveCompleted(this, new LD_MarginFundingSaveCompletedEventArgs(new object[] { mResult, p_Error }, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Risk-factor calculation that yields a zip result, a second file in ExpFileDet, and
        /// p_Error. userState again only passes through to the event args.
        /// </summary>
        public void LD_MarginFundingriskfactorAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, string p_Error, string tcFormulatype, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, System.DateTime tdTransactiondate, int tnIgnoreAdhoc, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, double tnOssalespercent, string tcOption, int tnIgnoreCashVarmargin, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // ExpFileDet is passed by ref in process and by out over the service. It stays
                // null if the call throws before setting it.
                Model.clsZipFile ExpFileDet = null;
                Service1Client client;

                try
                {
                    // Chooses between the bllService1 business object and a fresh service client,
                    // as in every wrapper in this class.
                    if (this.TwoTier)
                    {
                        // Outputs are ref here, so p_Error and ExpFileDet must already hold
                        // values, which the parameter and the null initializer provide.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, ref p_Error, ref ExpFileDet, tcFormulatype, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tdTransactiondate, tnIgnoreAdhoc, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnOssalespercent, tcOption, tnIgnoreCashVarmargin);
                    }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        // The service overload takes its own parameter list, so edits to the
                        // in-process call above need to be mirrored here by name, not by copying
                        // the whole line.
                        mResult = client.LD_MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, ref p_Error, out ExpFileDet, tcFormulatype, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tdTransactiondate, tnIgnoreAdhoc, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnOssalespercent, tcOption, tnIgnoreCashVarmargin);
                    }
                }
                catch (System.Exception e) 
                {
                    // Any thrown exception leaves mResult and ExpFileDet at whatever they held
                    // when it was raised.
                    _Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_MarginFundingriskfactorCompleted != null)
                    {
                        // The order here is result, p_Error, ExpFileDet: the error comes before
                        // the file, unlike the analysis wrappers, where both files precede the
                        // error.
                        this.LD_MarginFundingriskfactorCompleted(this, new LD_MarginFundingriskfactorCompletedEventArgs(new object[] { mResult, p_Error, ExpFileDet }, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Exports the risk-factor output selected by FileName and the filters. A single zip result
        /// comes back through the event.
        /// </summary>
        public void LD_MarginFundingriskfactorExportAsync(string FileName, string tcFirmFilter, string tcFormulatype, System.DateTime tdTransactiondate, double tnOssalespercent, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Service1Client client;

                try
                {
                    if (this.TwoTier)
                    {
                        // Both branches take the same six arguments in the same order, with no ref
                        // or out outputs.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_MarginFundingriskfactorExport(FileName, tcFirmFilter, tcFormulatype, tdTransactiondate, tnOssalespercent, tcOption);
                    }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.LD_MarginFundingriskfactorExport(FileName, tcFirmFilter, tcFormulatype, tdTransactiondate, tnOssalespercent, tcOption);
                    }
                }
                catch (System.Exception e) 
                {
                    // No error-string output exists for this operation, so the captured exception
                    // is the only failure signal.
                    _Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_MarginFundingriskfactorExportCompleted != null)
                    {
                        // A one-element array: the zip result, or null when the call threw.
                        this.LD_MarginFundingriskfactorExportCompleted(this, new LD_MarginFundingriskfactorExportCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Breakup report. It shares many inputs with LD_MarginFundingriskfactorAsync, adds
        /// tcClientcode and tcBranchcode, and returns one zip result plus p_Error.
        /// </summary>
        public void LD_MarginFundingBreakupAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, int tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string tcClientcode, string tcBranchcode, string lcXmlFileName, System.DateTime tdSpandate, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Service1Client client;

                try
                {
                    if (this.TwoTier)
                    {
                        // In process, p_Error is the last argument, by ref, matching the service
                        // call below argument for argument.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_MarginFundingBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, tcClientcode, tcBranchcode, lcXmlFileName, tdSpandate, tnTransfermodeclearance, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, ref p_Error);
                    }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        // The argument list is identical to the in-process call above, so a change
                        // to one should be made to both.
                        mResult = client.LD_MarginFundingBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, tcClientcode, tcBranchcode, lcXmlFileName, tdSpandate, tnTransfermodeclearance, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, ref p_Error);
                    }
                }
                catch (System.Exception e) 
                {
                    // On failure, mResult stays null and p_Error keeps either the caller's value
                    // or whatever the call wrote before throwing.
                    _Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_MarginFundingBreakupCompleted != null)
                    {
                        // Two slots: the zip result, then p_Error.
                        this.LD_MarginFundingBreakupCompleted(this, new LD_MarginFundingBreakupCompletedEventArgs(new object[] { mResult, p_Error }, _Exception, false, userState));
                    }
                }));
            });
        }

    }
}
