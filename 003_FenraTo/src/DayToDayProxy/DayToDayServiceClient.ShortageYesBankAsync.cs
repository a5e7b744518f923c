/*
 * Runs each day-to-day operation on a thread-pool worker and reports the outcome through a
 * matching Completed event raised on the WPF UI dispatcher. Every method follows the same path.
 * When TwoTier is set, the worker builds a business-layer object with CurrentUserObj and calls it
 * in process. Otherwise it asks ServiceFactory for a service client and calls the remote
 * operation. Any exception from either branch is caught and passed on as the event's error instead
 * of escaping the worker. Results, plus any out or ref values such as RoleButton or a voucher
 * file, are packed into an object array in a fixed order for the event arguments.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Interactivity;
    using System.Windows.Controls;
    using System.Windows.Markup;
    using System.Resources;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Returns at once, and the caller learns the outcome only from
        /// SaveMannualRecoDetailsCompleted. The userState argument is passed through unchanged, so
        /// a caller that starts several saves can tell the completions apart. The thread pool does
        /// not order queued work, so two completions may arrive in either order.
        /// </summary>
        public void SaveMannualRecoDetailsAsync(string tcBankrecoxmlfile, string vBankCode, System.DateTime vClearenceDate, object userState = null) {
            // The delegate runs on a pool thread, and the parameters and locals it captures are
            // shared with the dispatcher callback below through the closure.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                // Declared without a value and assigned only in the remote branch; the in-process
                // branch never uses it.
                DayToDayServiceClient dayToDayService;
                // Stays null on success; a non-null value here is what marks the completion as
                // failed.
                Exception _Exception = null;
                // Left null when the call throws, so a failed completion carries a null result
                // alongside the exception.
                string mResult = null;
                try
                {
                    // TwoTier picks the route: true runs the business logic directly in this
                    // process under CurrentUserObj, false goes through a service client. Both
                    // routes take the same arguments and yield the same result type, so the
                    // completion looks the same either way.
                    if (TwoTier)
                    {
                        // A new business object is built for each call, so concurrent requests
                        // from this method do not share one instance.
                        BLL.BllManualReconciliation objManualReconciliation = new BLL.BllManualReconciliation(CurrentUserObj);
                        mResult = objManualReconciliation.SaveMannualRecoDetails(tcBankrecoxmlfile, vBankCode, vClearenceDate);
                    }
                    else
                    {
                        // A client is requested from the factory on every call instead of calling
                        // through this instance itself.
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.SaveMannualRecoDetails(tcBankrecoxmlfile, vBankCode, vClearenceDate);
                    }
                }
                catch (Exception ex)
                {
                    // Catching here keeps the exception off the pool thread and hands it to the UI
                    // side. For example, if the remote call throws, mResult stays null and the
                    // event receives a null result together with this exception.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback on the UI thread and returns without waiting, so
                // handlers may use WPF controls directly. The worker finishes as soon as the
                // callback is queued.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The subscriber check runs on the UI thread when the event is raised; with no
                    // handler attached, the result and any error are dropped silently.
                    if ((this.SaveMannualRecoDetailsCompleted != null))
                    {
                        // The cancelled flag is always false because these calls offer no way to
                        // cancel. The single result sits at index 0 of the array.
                        this.SaveMannualRecoDetailsCompleted(this, new SaveMannualRecoDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same pattern as the save above, but the result is a clsZipFile rather than a string. The
        /// two year bounds are forwarded unchanged, and nothing here checks that tnStartYear is not
        /// after tnEndYear; that is left to whichever layer runs.
        /// </summary>
        public void getMonthYearDetailsAsync(int tnStartYear, int tnEndYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.BllManualReconciliation objManualReconciliation = new BLL.BllManualReconciliation(CurrentUserObj);
                        mResult = objManualReconciliation.getMonthYearDetails(tnStartYear, tnEndYear);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.getMonthYearDetails(tnStartYear, tnEndYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.getMonthYearDetailsCompleted != null))
                    {
                        // The event fires only after the lookup has returned or thrown, never
                        // while it is still running.
                        this.getMonthYearDetailsCompleted(this, new getMonthYearDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same dispatch pattern, keyed by one bank code. The in-process and remote operations have
        /// different names, getClientSec and getClientSecurity, so renaming either side must keep
        /// this mapping.
        /// </summary>
        public void getClientSecurityAsync(string tcBankCode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.BllManualReconciliation objManualReconciliation = new BLL.BllManualReconciliation(CurrentUserObj);
                        mResult = objManualReconciliation.getClientSec(tcBankCode);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.getClientSecurity(tcBankCode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.getClientSecurityCompleted != null))
                    {
                        this.getClientSecurityCompleted(this, new getClientSecurityCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no input besides userState. The lookup runs under the current user's context in
        /// process, or through a factory client remotely.
        /// </summary>
        public void GetIBTLookupAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The local is named like the reconciliation objects elsewhere but holds a
                        // bllIBTLookup, which supplies both IBT calls in this file.
                        BLL.bllIBTLookup objManualReconciliation = new BLL.bllIBTLookup(CurrentUserObj);
                        mResult = objManualReconciliation.GetIBTLookup();
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.GetIBTLookup();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.GetIBTLookupCompleted != null))
                    {
                        this.GetIBTLookupCompleted(this, new GetIBTLookupCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends one ScIBTLookup record for update and reports a string result. The record
        /// reference is read on the pool thread, so changing the same object from the UI before
        /// completion can change what is sent.
        /// </summary>
        public void UpdateIBTAsync(Model.ScIBTLookup vIBT, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllIBTLookup objManualReconciliation = new BLL.bllIBTLookup(CurrentUserObj);
                        mResult = objManualReconciliation.UpdateIBT(vIBT);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.UpdateIBT(vIBT);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.UpdateIBTCompleted != null))
                    {
                        this.UpdateIBTCompleted(this, new UpdateIBTCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches the custodial client list. The two string filters and the two angle integers are
        /// forwarded in the same order on both routes, without conversion.
        /// </summary>
        public void getCustodialClientlisttableAsync(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllCustodianDVPTradeBreakup objCustodianDVPTradeBreakup = new BLL.bllCustodianDVPTradeBreakup(CurrentUserObj);
                        mResult = objCustodianDVPTradeBreakup.getCustodialClientlisttable(tcCashstring, tcFostring, tnclientcodeAngle, tnScripCodeAngle);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.getCustodialClientlisttable(tcCashstring, tcFostring, tnclientcodeAngle, tnScripCodeAngle);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.getCustodialClientlisttableCompleted != null))
                    {
                        this.getCustodialClientlisttableCompleted(this, new getCustodialClientlisttableCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Operation is passed as text to both routes; which values it accepts is decided there,
        /// and whatever string comes back is reported unchanged.
        /// </summary>
        public void SetCustodialDVPBreakupAsync(string Exchcode, string Groupcode, int Vallan, string ClientCode, string ScripCode, string Operation, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllCustodianDVPTradeBreakup objCustodianDVPTradeBreakup = new BLL.bllCustodianDVPTradeBreakup(CurrentUserObj);
                        mResult = objCustodianDVPTradeBreakup.SetCustodialDVPBreakup(Exchcode, Groupcode, Vallan, ClientCode, ScripCode, Operation);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.SetCustodialDVPBreakup(Exchcode, Groupcode, Vallan, ClientCode, ScripCode, Operation);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.SetCustodialDVPBreakupCompleted != null))
                    {
                        this.SetCustodialDVPBreakupCompleted(this, new SetCustodialDVPBreakupCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// One of the calls that also returns role buttons. RoleButton and RoleButtonArrey are
        /// members of this client, not locals, so the worker writes them directly and the
        /// dispatcher callback reads RoleButton afterwards.
        /// </summary>
        public void getNoDeliveryInformationAsync(string SettlementFilter, string OptionName, string FilterString, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllScripWiseMarkupDelivery objScripWiseMarkupDelivery = new BLL.bllScripWiseMarkupDelivery(CurrentUserObj);
                        // The in-process route fills an array through a ref argument; the next
                        // line copies it into a new list, so RoleButton is filled on both routes.
                        mResult = objScripWiseMarkupDelivery.getNoDeliveryInformation(SettlementFilter, OptionName, FilterString, ref RoleButtonArrey);
                        // If the array comes back null, the List constructor throws
                        // ArgumentNullException, which the catch below turns into a failed
                        // completion.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        // Remotely the role buttons come back through an out argument placed
                        // first, whereas in process the ref argument comes last.
                        mResult = dayToDayService.getNoDeliveryInformation(out RoleButton, SettlementFilter, OptionName, FilterString);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.getNoDeliveryInformationCompleted != null))
                    {
                        // The array has two slots: index 0 is the clsZipFile, and index 1 is
                        // RoleButton as it stands when this callback runs. After a failure, index
                        // 1 keeps whatever RoleButton held before the call.
                        this.getNoDeliveryInformationCompleted(this, new getNoDeliveryInformationCompletedEventArgs(new object[] { mResult, RoleButton }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Asks for an XML file name built from a file name, a rate and a filter, all passed as
        /// strings; any parsing of RateOfAmount happens in the called layer.
        /// </summary>
        public void GetXMLFileNameAsync(string FileName, string RateOfAmount, string FilterCriteria, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllScripWiseMarkupDelivery objScripWiseMarkupDelivery = new BLL.bllScripWiseMarkupDelivery(CurrentUserObj);
                        mResult = objScripWiseMarkupDelivery.GetXMLFileName(FileName, RateOfAmount, FilterCriteria);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.GetXMLFileName(FileName, RateOfAmount, FilterCriteria);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.GetXMLFileNameCompleted != null))
                    {
                        this.GetXMLFileNameCompleted(this, new GetXMLFileNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Nine filter values are forwarded by position in identical order on both routes. Adding
        /// or reordering one means changing the in-process call, the remote call and this signature
        /// together.
        /// </summary>
        public void getClientlisttableAsync(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllScripWiseMarkupDelivery objScripWiseMarkupDelivery = new BLL.bllScripWiseMarkupDelivery(CurrentUserObj);
                        mResult = objScripWiseMarkupDelivery.getClientlisttable(tcCashstring, tcFostring, tnclientcodeAngle, tnScripCodeAngle, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.getClientlisttable(tcCashstring, tcFostring, tnclientcodeAngle, tnScripCodeAngle, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.getClientlisttableCompleted != null))
                    {
                        this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Role-button call for shortage allocation. In process it runs InternalMarketShortage and
        /// remotely ShortageAllocation; both get the same eight inputs. The role output is a ref
        /// argument placed last in process and an out argument placed first remotely.
        /// </summary>
        public void ShortageAllocationAsync(string SettlementFilter, string Exchange, string BookType, int Settlement, int AllowReduction, string InternalCode, string tcProductfilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllShortageAllocation objbllShortageAllocation = new BLL.bllShortageAllocation(CurrentUserObj);
                        mResult = objbllShortageAllocation.InternalMarketShortage(SettlementFilter, Exchange, BookType, Settlement, AllowReduction, InternalCode, tcProductfilter, tdMarketdate, ref RoleButtonArrey);
                        // Rebuilt from the ref array exactly as in getNoDeliveryInformationAsync,
                        // so each successful in-process run replaces the member with a new list.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.ShortageAllocation(out RoleButton, SettlementFilter, Exchange, BookType, Settlement, AllowReduction, InternalCode, tcProductfilter, tdMarketdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.ShortageAllocationCompleted != null))
                    {
                        // Index 0 holds the allocation result and index 1 the role buttons, the
                        // same layout as the other role-button completions.
                        this.ShortageAllocationCompleted(this, new ShortageAllocationCompletedEventArgs(new object[] { mResult, RoleButton }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes a file name and path plus a filter, an internal code and a payout date; the
        /// result comes back as a clsZipFile.
        /// </summary>
        public void GetShortageXMLFileAsync(string FileName, string FilePath, string FilterCriteria, string tcInternalcode, System.DateTime tdPayoutdate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllShortageAllocation objbllShortageAllocation = new BLL.bllShortageAllocation(CurrentUserObj);
                        mResult = objbllShortageAllocation.GetShortageXMLFile(FileName, FilePath, FilterCriteria, tcInternalcode, tdPayoutdate);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.GetShortageXMLFile(FileName, FilePath, FilterCriteria, tcInternalcode, tdPayoutdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.GetShortageXMLFileCompleted != null))
                    {
                        this.GetShortageXMLFileCompleted(this, new GetShortageXMLFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Looks up by one internal code and reports a clsZipFile. The same bllShortageAllocation
        /// type serves this call and the two shortage calls above.
        /// </summary>
        public void GetInternalCodeAsync(string InternalCode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllShortageAllocation objbllShortageAllocation = new BLL.bllShortageAllocation(CurrentUserObj);
                        mResult = objbllShortageAllocation.GetInternalCode(InternalCode);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.GetInternalCode(InternalCode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.GetInternalCodeCompleted != null))
                    {
                        this.GetInternalCodeCompleted(this, new GetInternalCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Hands only the file name string to bllYesBankReceipt in process, or to the YesBank
        /// operation remotely.
        /// </summary>
        public void YesBankAsync(string fileName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllYesBankReceipt objbllYesBankReceipt = new BLL.bllYesBankReceipt(CurrentUserObj);
                        mResult = objbllYesBankReceipt.YesBank(fileName);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.YesBank(fileName);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.YesBankCompleted != null))
                    {
                        this.YesBankCompleted(this, new YesBankCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Account number lookup that also reports role buttons. In the in-process branch the ref
        /// array is filled and RoleButton is then rebuilt from it, as in the other role-button
        /// calls.
        /// </summary>
        public void getAccountNumberAsync(string ClientCode, string AccountNumber, string tcOptionType, object userState = null) {
            // Unlike the other role-button calls, the remote operation here takes RoleButton as
            // its last argument, the same position the ref array has in process.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllYesBankReceipt objbllYesBankReceipt = new BLL.bllYesBankReceipt(CurrentUserObj);
                        // If GetAccountNumber throws, the next line is skipped, RoleButton is not
                        // rebuilt, and the completion reports the exception with the previous
                        // list.
                        mResult = objbllYesBankReceipt.GetAccountNumber(ClientCode, AccountNumber, tcOptionType, ref RoleButtonArrey);
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.getAccountNumber(ClientCode, AccountNumber, tcOptionType, out RoleButton);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.getAccountNumberCompleted != null))
                    {
                        // Two slots again: account details at index 0, role buttons at index 1.
                        this.getAccountNumberCompleted(this, new getAccountNumberCompletedEventArgs(new object[] { mResult, RoleButton }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no input; fetches client codes under the current user's context and reports them
        /// as a clsZipFile.
        /// </summary>
        public void GetClientCodeAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllYesBankReceipt objbllYesBankReceipt = new BLL.bllYesBankReceipt(CurrentUserObj);
                        mResult = objbllYesBankReceipt.GetClientCode();
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.GetClientCode();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.GetClientCodeCompleted != null))
                    {
                        this.GetClientCodeCompleted(this, new GetClientCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same shape as GetClientCodeAsync, but for narration codes.
        /// </summary>
        public void GetNarrationCodeAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllYesBankReceipt objbllYesBankReceipt = new BLL.bllYesBankReceipt(CurrentUserObj);
                        mResult = objbllYesBankReceipt.GetNarrationCode();
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.GetNarrationCode();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.GetNarrationCodeCompleted != null))
                    {
                        this.GetNarrationCodeCompleted(this, new GetNarrationCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Posting call that, besides its main result, yields a voucher file name and a second
        /// clsZipFile. Sixteen values are forwarded in their signature order on both routes; only
        /// the position of the two extra outputs differs.
        /// </summary>
        public void YesBankAddAsync(string fileName, string tcYesbankXmlfile, System.DateTime tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Must be initialised because a ref argument has to be definitely assigned before
                // the call. If the call fails before setting it, the completion carries this empty
                // string.
                var tcVoucherfile = string.Empty;
                // Starts null under the same ref rule, and stays null in the completion unless the
                // call set it before failing.
                Model.clsZipFile vFileDetail = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllYesBankReceipt objbllYesBankReceipt = new BLL.bllYesBankReceipt(CurrentUserObj);
                        // In process the two extra outputs are ref arguments placed after
                        // tnPurpose; remotely they are out arguments placed first.
                        mResult = objbllYesBankReceipt.YesBankAdd(fileName, tcYesbankXmlfile, tdVoucherdate, tcSeriescode, tcSeriestag, Narration1, Narration2, Narration3, Narration4, tcCashbankcode, tcExchangecode, tcFilepath, tcYesbankcode, tdShortDate, OptionName, tnPurpose, ref tcVoucherfile, ref vFileDetail);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.YesBankAdd(out tcVoucherfile, out vFileDetail, fileName, tcYesbankXmlfile, tdVoucherdate, tcSeriescode, tcSeriestag, Narration1, Narration2, Narration3, Narration4, tcCashbankcode, tcExchangecode, tcFilepath, tcYesbankcode, tdShortDate, OptionName, tnPurpose);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.YesBankAddCompleted != null))
                    {
                        // Three slots in fixed order: index 0 the result, index 1 the voucher file
                        // name, index 2 the file detail.
                        this.YesBankAddCompleted(this, new YesBankAddCompletedEventArgs(new object[] { mResult, tcVoucherfile, vFileDetail }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Twin of YesBankAddAsync, with two differences in the code here: tdVoucherdate is a
        /// string rather than a DateTime, and in process tnPurpose follows the two ref arguments
        /// instead of preceding them.
        /// </summary>
        public void AtomYesBankAddAsync(string fileName, string tcYesbankXmlfile, string tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {
                DayToDayServiceClient dayToDayService;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Same ref initialisation as in YesBankAddAsync, so a failure before assignment
                // reports an empty voucher file name.
                var tcVoucherfile = string.Empty;
                Model.clsZipFile vFileDetail = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllYesBankReceipt objbllYesBankReceipt = new BLL.bllYesBankReceipt(CurrentUserObj);
                        // The ref arguments come before tnPurpose here, so copying the argument
                        // list from the YesBankAdd call would put values in the wrong positions.
                        mResult = objbllYesBankReceipt.AtomYesBankAdd(fileName, tcYesbankXmlfile, tdVoucherdate, tcSeriescode, tcSeriestag, Narration1, Narration2, Narration3, Narration4, tcCashbankcode, tcExchangecode, tcFilepath, tcYesbankcode, tdShortDate, OptionName, ref tcVoucherfile, ref vFileDetail, tnPurpose);
                    }
                    else
                    {
                        dayToDayService = ServiceFactory.CreateDayToDayClient();
                        mResult = dayToDayService.AtomYesBankAdd(out tcVoucherfile, out vFileDetail, fileName, tcYesbankXmlfile, tdVoucherdate, tcSeriescode, tcSeriestag, Narration1, Narration2, Narration3, Narration4, tcCashbankcode, tcExchangecode, tcFilepath, tcYesbankcode, tdShortDate, OptionName, tnPurpose);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if ((this.AtomYesBankAddCompleted != null))
                    {
                        // The slot layout matches YesBankAddCompleted exactly: result, voucher
                        // file name, then file detail.
                        this.AtomYesBankAddCompleted(this, new AtomYesBankAddCompletedEventArgs(new object[] { mResult, tcVoucherfile, vFileDetail }, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
