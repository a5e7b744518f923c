/*
 * Wraps institutional-trade operations on the DayToDayService proxy as event-based asynchronous
 * calls. Each ...Async method queues a lambda on the thread pool. When TwoTier is set, the lambda
 * calls BLL.bllInstitutionalsumm in process with CurrentUserObj. Otherwise it gets a fresh client
 * from ServiceFactory.CreateDayToDayClient and calls the matching synchronous service operation.
 * An exception from either path is caught and held rather than rethrown. The outcome is then
 * posted to the WPF application dispatcher, where the matching ...Completed event is raised with
 * the result array, the caught exception, a cancelled flag of false and the caller's userState.
 */
#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        /// <summary>
        /// Returns at once; the result reaches the caller only through GetfirmBehaviourCompleted.
        /// TwoTier and CurrentUserObj are read when the pool thread runs, not at the moment of the
        /// call, so changing either one in between changes which path is taken and under which user
        /// object.
        /// </summary>
        public void GetfirmBehaviourAsync(object userState = null) {
            // The work runs on a pool thread so the blocking business-layer or service call never
            // holds the UI thread. No cancellation is offered, which matches the cancelled flag of
            // false passed to the event args below.
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                // Set to null so that if the call throws, position zero of the results array still
                // holds a defined value next to the error.
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    // The in-process path builds a new business-layer object for every call, using
                    // CurrentUserObj, so concurrent requests share no bllInstitutionalsumm
                    // instance.
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).GetFirmbehaviour();
                    }
                    else
                    {
                        // The remote path calls a separate client made by the factory, not this
                        // proxy instance. It calls that client's synchronous GetfirmBehaviour,
                        // which blocks this pool thread until the reply or a fault arrives.
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetfirmBehaviour();
                    }
                }
                catch (System.Exception ex)
                {
                    // The exception is stored, not rethrown, so a failure in either path reaches
                    // the caller only as the Error of the completed args. Nothing escapes onto the
                    // pool thread.
                    _Exception = ex;
                }
                // BeginInvoke queues the event raise onto the WPF dispatcher thread and returns
                // without waiting, so handlers may touch UI objects. This step runs after both
                // success and failure, so every call produces exactly one delivery attempt.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The null check runs on the dispatcher thread at delivery time. A handler
                    // attached after the call but before delivery therefore still gets this
                    // result. With no handler attached, the result and any error are silently
                    // dropped.
                    if ((this.GetfirmBehaviourCompleted != null))
                        this.GetfirmBehaviourCompleted(this, new GetfirmBehaviourCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }

        /// <summary>
        /// Follows the same queue, branch, catch and dispatch flow as GetfirmBehaviourAsync and
        /// takes no arguments besides userState. The in-process path calls the business layer's
        /// GetBatch, while the remote path calls the service's GetBatchno.
        /// </summary>
        public void GetBatchnoAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                // Stays null when the call throws, so GetBatchnoCompleted handlers should check
                // Error before using the result.
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).GetBatch();
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetBatchno();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                // The dispatcher receives the result and the error together, so the handler sees
                // either a result with a null Error or a null result with the exception.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.GetBatchnoCompleted != null))
                        this.GetBatchnoCompleted(this, new GetBatchnoCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// All nine arguments are captured by the worker lambda and forwarded unchanged, in the
        /// same order, to GetInstnetrate in process or GetnetRate remotely. This method does no
        /// check on tnMarket, tnQuantity, tnProduct or the codes. The DateTime is a value type, so
        /// the transaction date is fixed at the moment of the call.
        /// </summary>
        public void GetnetRateAsync(string tcExchangecode, string tcBooktypecode, string tcNewClientCode, string tcScripCode, string tcBuySell, double tnMarket, int tnQuantity, System.DateTime tdtrandate, int tnProduct, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The in-process and remote method names differ here (GetInstnetrate
                        // against GetnetRate), but both take the arguments in the same order.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).GetInstnetrate(tcExchangecode, tcBooktypecode, tcNewClientCode, tcScripCode, tcBuySell, tnMarket, tnQuantity, tdtrandate, tnProduct);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetnetRate(tcExchangecode, tcBooktypecode, tcNewClientCode, tcScripCode, tcBuySell, tnMarket, tnQuantity, tdtrandate, tnProduct);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.GetnetRateCompleted != null))
                        this.GetnetRateCompleted(this, new GetnetRateCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }

        /// <summary>
        /// Same flow as the parameterless calls above. The in-process path calls getClientlist,
        /// while the remote path calls the service's getClientlist1. Both results are delivered
        /// through the same getClientlistCompleted event.
        /// </summary>
        public void getClientlistAsync(object userState = null) {
                System.Threading.ThreadPool.QueueUserWorkItem(_ =>
                {
                    Model.clsZipFile mResult = null;
                    System.Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getClientlist();
                        }
                        else
                        {
                            DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                            // The name called on the remote client is getClientlist1, not
                            // getClientlist. Keep it that way unless the service contract itself
                            // changes.
                            mResult = client.getClientlist1();
                        }
                    }
                    catch (System.Exception ex)
                    {
                        _Exception = ex;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.getClientlistCompleted != null))
                            this.getClientlistCompleted(this, new getClientlistCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                    }));

            });
        }
        
        /// <summary>
        /// Forwards the client code, exchange and family filter to Checkinstclient in process or
        /// getcheckedclient remotely. No trimming or null checks are applied, so the callee sees
        /// exactly what the caller passed.
        /// </summary>
        public void getcheckedclientAsync(string tcclientcode, string tcExch, string tcFamilyfilter, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // A fresh business-layer object is built per call, as in every method
                        // here, so no state carries over from an earlier check.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).Checkinstclient(tcclientcode, tcExch, tcFamilyfilter);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getcheckedclient(tcclientcode, tcExch, tcFamilyfilter);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getcheckedclientCompleted != null))
                        this.getcheckedclientCompleted(this, new getcheckedclientCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Forwards twenty-three arguments by position to getInstitutionalsumm in process or
        /// GetInstitutionalsummary remotely. Both calls list them in the same order as this
        /// signature. Adding, removing or reordering a parameter means changing this signature and
        /// both call lines together, or values will silently land in the wrong slots, since many
        /// neighbours share type int.
        /// </summary>
        public void GetInstitutionalsummaryAsync(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Every int and string flag is passed through untouched. No defaults are
                        // applied here, so a zero flag means whatever zero means to the callee.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getInstitutionalsumm(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetInstitutionalsummary(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.GetInstitutionalsummaryCompleted != null))
                        this.GetInstitutionalsummaryCompleted(this, new GetInstitutionalsummaryCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Forwards the exchange group value, transaction date, family and two option strings to
        /// getinstfamily in process or getfamily remotely, in the same order on both paths.
        /// </summary>
        public void getfamilyAsync(string tcExchgroupvallan, System.DateTime tdTransactiondate, string tcFamily, string lcOption, string lcClientlistoption, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getinstfamily(tcExchgroupvallan, tdTransactiondate, tcFamily, lcOption, lcClientlistoption);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getfamily(tcExchgroupvallan, tdTransactiondate, tcFamily, lcOption, lcClientlistoption);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // As in the other methods, the results array holds only the zip-file result at
                    // position zero.
                    if ((this.getfamilyCompleted != null))
                        this.getfamilyCompleted(this, new getfamilyCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Runs an update and returns a string rather than a clsZipFile. mCashrestlist is a list
        /// reference captured by the worker lambda and read later on another thread. The caller
        /// should leave it unchanged until ExecuteInstupdateCompleted fires, or the worker may see
        /// a partly modified list.
        /// </summary>
        public void ExecuteInstupdateAsync(string tcfilename, string tcExchcode, string tcgroupcode, int tnvallan, System.DateTime tdSaudadate, string tcScripcode, string tcScripname, string tcBuysell, string tcSaudatype, string tcOperation, int tnProduct, int tnSubProduct, string tcOldClientid, int tnBlockdeal, int tnAllturnbrokY, System.Collections.Generic.List<Model.OrderTradeDet> mCashrestlist, bool tbCashsegment, int tnOldinstmrk, bool tbRunTurnoverBrokerage, bool tbTurnAutoreinitialize, string tcClearexchcode, string tcClearbooktypecode, string tcClearbooktype, int tnClearvallan, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                // A string result, so ExecuteInstupdateCompleted handlers find a string, or null
                // on failure, at position zero of the results array.
                string mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Twenty-four arguments are passed by position to ExProcDataUpdation in
                        // process and to ExecuteInstupdate remotely, in identical order. The
                        // in-process name differs from the service name.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).ExProcDataUpdation(tcfilename, tcExchcode, tcgroupcode, tnvallan, tdSaudadate, tcScripcode, tcScripname, tcBuysell, tcSaudatype, tcOperation, tnProduct, tnSubProduct, tcOldClientid, tnBlockdeal, tnAllturnbrokY, mCashrestlist, tbCashsegment, tnOldinstmrk, tbRunTurnoverBrokerage, tbTurnAutoreinitialize, tcClearexchcode, tcClearbooktypecode, tcClearbooktype, tnClearvallan);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExecuteInstupdate(tcfilename, tcExchcode, tcgroupcode, tnvallan, tdSaudadate, tcScripcode, tcScripname, tcBuysell, tcSaudatype, tcOperation, tnProduct, tnSubProduct, tcOldClientid, tnBlockdeal, tnAllturnbrokY, mCashrestlist, tbCashsegment, tnOldinstmrk, tbRunTurnoverBrokerage, tbTurnAutoreinitialize, tcClearexchcode, tcClearbooktypecode, tcClearbooktype, tnClearvallan);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ExecuteInstupdateCompleted != null))
                        this.ExecuteInstupdateCompleted(this, new ExecuteInstupdateCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Returns a string result from ExProcCashTurnbrok in process or ExecuteProcCashTurnbrok
        /// remotely. The seventeen arguments keep the same order on both paths. The Only* int flags
        /// and the matching Start* strings are passed as given, with no cross-check between them in
        /// this method.
        /// </summary>
        public void ExecuteProcCashTurnbrokAsync(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, int tnOnlyFamily, string tcStartfamily, int tnOnlyClient, string tcStartClient, int tnOnlyScrip, string tcStartscrip, int tnInstitutionalmarket, string tcOptionType, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                // Null until a call returns, so a failed run delivers null with the exception as
                // Error.
                string mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).ExProcCashTurnbrok(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tnOnlyFamily, tcStartfamily, tnOnlyClient, tcStartClient, tnOnlyScrip, tcStartscrip, tnInstitutionalmarket, tcOptionType);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExecuteProcCashTurnbrok(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tnOnlyFamily, tcStartfamily, tnOnlyClient, tcStartClient, tnOnlyScrip, tcStartscrip, tnInstitutionalmarket, tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ExecuteProcCashTurnbrokCompleted != null))
                        this.ExecuteProcCashTurnbrokCompleted(this, new ExecuteProcCashTurnbrokCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Sends a list of Institutionalsumm rows to ExProcinstunmark in process or
        /// ExecuteProcinstunmark remotely and returns a string. The list is captured by reference
        /// and read on the pool thread, so the caller should not add, remove or edit rows until
        /// ExecuteProcinstunmarkCompleted fires.
        /// </summary>
        public void ExecuteProcinstunmarkAsync(System.Collections.Generic.List<Model.Institutionalsumm> mTradeList, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                string mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The in-process call hands over the same list object the caller passed,
                        // so any change the business layer makes to it is visible to the caller.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).ExProcinstunmark(mTradeList);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExecuteProcinstunmark(mTradeList);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ExecuteProcinstunmarkCompleted != null))
                        this.ExecuteProcinstunmarkCompleted(this, new ExecuteProcinstunmarkCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Returns a string from ExProcCashRestoremarket in process or ExecuteProcCashRestoremarket
        /// remotely. The eleven arguments are forwarded unchanged and in the same order on both
        /// paths.
        /// </summary>
        public void ExecuteProcCashRestoremarketAsync(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionlot, int tninstitutionmarker, int tnBlockdeal, string tcOptionType, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                string mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).ExProcCashRestoremarket(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tcClientcode, tcScripcode, tcBuySell, tninstitutionlot, tninstitutionmarker, tnBlockdeal, tcOptionType);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExecuteProcCashRestoremarket(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tcClientcode, tcScripcode, tcBuySell, tninstitutionlot, tninstitutionmarker, tnBlockdeal, tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ExecuteProcCashRestoremarketCompleted != null))
                        this.ExecuteProcCashRestoremarketCompleted(this, new ExecuteProcCashRestoremarketCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Returns a string from ExecuteProcFoRestoremarket on both paths; here the in-process
        /// method shares the service operation's name. The strike price is a double passed as
        /// given, with no rounding applied here.
        /// </summary>
        public void ExecuteProcFoRestoremarketAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionmarker, double tnStrikePrice, string tcOptiontype, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                string mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).ExecuteProcFoRestoremarket(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tcBuySell, tninstitutionmarker, tnStrikePrice, tcOptiontype);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExecuteProcFoRestoremarket(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tcBuySell, tninstitutionmarker, tnStrikePrice, tcOptiontype);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ExecuteProcFoRestoremarketCompleted != null))
                        this.ExecuteProcFoRestoremarketCompleted(this, new ExecuteProcFoRestoremarketCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }

        /// <summary>
        /// Returns a clsZipFile plus two out values, so the completed args carry three results. The
        /// out parameters come first in the service call but sit in the middle of the
        /// business-layer call. The argument order therefore differs between the two paths, and
        /// both lines need care when the signature changes.
        /// </summary>
        public void GetBSE6a7afileAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, string tcOddlotbooktypecode, int tnOddlotsettlement, string tcResponsefile, bool IsZoomCall, string[] tcZoomMenuDetails, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                // These two locals are initialised because if the call throws, the out values may
                // never be assigned, yet the dispatcher lambda reads both. Without the
                // initialisers the compiler would reject the later use.
                string tcBSE6a7afile = string.Empty;
                Model.clsZipFile vFileDetail = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The in-process call takes the two out values after tcResponsefile and
                        // before IsZoomCall. The remote call below takes them first.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getBse6a7afile(tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tcOddlotbooktypecode, tnOddlotsettlement, tcResponsefile, out tcBSE6a7afile, out vFileDetail, IsZoomCall, tcZoomMenuDetails, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The service call puts both out values before the other arguments. This
                        // is the opposite of the business-layer order, so the two lines cannot be
                        // edited by simple copying.
                        mResult = client.GetBSE6a7afile(out tcBSE6a7afile, out vFileDetail, tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tcOddlotbooktypecode, tnOddlotsettlement, tcResponsefile, IsZoomCall, tcZoomMenuDetails, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The results array order is fixed as zip result, file name string, then file
                    // detail. GetBSE6a7afileCompletedEventArgs reads them by these positions, so
                    // reordering here shifts every value.
                    if ((this.GetBSE6a7afileCompleted != null))
                        this.GetBSE6a7afileCompleted(this, new GetBSE6a7afileCompletedEventArgs(new object[] {
                                mResult,
                                tcBSE6a7afile,
                                vFileDetail},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
        
        /// <summary>
        /// Forwards thirteen arguments to getorderandtrade in process or GetOrddetwithTrade
        /// remotely, in the same order, and returns a single clsZipFile through
        /// GetOrddetwithTradeCompleted.
        /// </summary>
        public void GetOrddetwithTradeAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstMark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // tnInstMark is passed in the same position where GetOrderwisedetailsAsync
                        // passes tnInstitutionallot. The two methods look alike but do not share
                        // that argument.
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getorderandtrade(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstMark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetOrddetwithTrade(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstMark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.GetOrddetwithTradeCompleted != null))
                        this.GetOrddetwithTradeCompleted(this, new GetOrddetwithTradeCompletedEventArgs(new object[] {
                                mResult},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }

        /// <summary>
        /// Like GetOrddetwithTradeAsync, but it also yields an XML file name through an out value,
        /// so the completed args carry two results. The out value is last but one in the
        /// business-layer call and first in the service call.
        /// </summary>
        public void GetOrderwisedetailsAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstitutionallot, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ =>
            {
                Model.clsZipFile mResult = null;
                // Initialised so the dispatcher lambda can read it even when the call throws
                // before assigning the out value. Definite assignment requires this.
                string tcXMLFileName = "";
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getorderwisedet(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstitutionallot, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, out tcXMLFileName, tnProductcode);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetOrderwisedetails(out tcXMLFileName, tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstitutionallot, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Handlers of GetOrderwisedetailsCompleted find the zip result at position
                    // zero and the XML file name at position one. On failure, the file name may be
                    // left at its initial value.
                    if ((this.GetOrderwisedetailsCompleted != null))
                        this.GetOrderwisedetailsCompleted(this, new GetOrderwisedetailsCompletedEventArgs(new object[] {
                                mResult,
                                tcXMLFileName},
                                _Exception,
                                false,
                                userState));
                }));
 
           });
        }
    }
}

#pragma warning restore 1591
