/*
 * Turns blocking service calls into calls that report back through events, for a WPF client. Each
 * method here starts a task, gets a client from ServiceFactory.CreateDayToDayClient, makes the
 * matching blocking call with the arguments forwarded unchanged, and catches any exception instead
 * of letting it escape the task. The result, any out or ref values and the caught exception are
 * then posted to the dispatcher of the current WPF Application, where the matching Completed event
 * is raised with the caller's userState and false for the cancelled flag. The methods share no
 * state except the events they raise, so calls can overlap and finish in any order.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Starts the call and returns at once; the result arrives later through
        /// getCashBankEditCompleted. The event array is the clsZipFile result followed by the three
        /// out strings vCBDetail, ContraDetail and CheckerMaker, in that order.
        /// </summary>
        public void getCashBankEditAsync(string vVoucherNO, string Mode, string tcFinyear, object userState = null) {
            // StartNew returns before the service is contacted. The returned Task is not kept, so
            // nothing in this class can wait on the call or cancel it; the only signal that it
            // ended is the event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out locals start as null because the dispatcher lambda below reads them even
                // when the call throws before assigning them. The lambda captures these locals,
                // not copies, so it sees whatever the service call left in them.
                string vCBDetail = default(string);
                string ContraDetail = default(string);
                string CheckerMaker = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Stays null on success. A non-null value here is the only thing that marks a
                // failed call in the event args, since the result slots are filled either way.
                System.Exception _Exception = null;
                try {
                    // The clsZipFile comes back as the return value and three more strings come
                    // back through out parameters. Any exception from getting the client or from
                    // the call itself lands in the catch below.
                    mResult = ServiceFactory.CreateDayToDayClient().getCashBankEdit(out vCBDetail, out ContraDetail, out CheckerMaker, vVoucherNO, Mode, tcFinyear);
                }
                catch (System.Exception e) {
                    // Catching every exception keeps it from escaping the task. The failure is
                    // passed to the handler instead, and mResult is still null in that case.
                    _Exception = e;
                }
                // BeginInvoke queues the lambda on the UI dispatcher without waiting, so the task
                // ends right after posting. Handlers therefore run on the UI thread and can touch
                // controls directly. This needs Application.Current to exist when the call
                // finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is checked when the lambda runs, not when the Async method was
                    // called. If nobody is subscribed at that point, the result and any exception
                    // are dropped, so subscribe before starting the call.
                    if (this.getCashBankEditCompleted != null) {
                        // The array order is result, vCBDetail, ContraDetail, CheckerMaker, and it
                        // is handed to the event args in that order. The constant false fills the
                        // cancelled flag, because nothing in this method can cancel.
                        this.getCashBankEditCompleted(this, new getCashBankEditCompletedEventArgs(new object[] {
                                mResult, vCBDetail, ContraDetail, CheckerMaker}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// vPos goes both ways: it is sent to the service by ref, and the value the service leaves
        /// in it comes back as the second entry of the event's array, after the clsZipFile result.
        /// </summary>
        public void PersonalbalanceAsync(string vClientCode, int vPos, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The copy is what the service call updates by ref. The caller's vPos is passed by
                // value and never changes. For example, a call with 5 sends 5; if the service sets
                // it to 8 the event carries 8, and if the call throws the event carries the
                // unchanged 5.
                int vPos_ = vPos;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The client comes from ServiceFactory on the worker task, so a failure to
                    // build it is caught and reported in the same way as a failure of the call
                    // itself.
                    mResult = ServiceFactory.CreateDayToDayClient().Personalbalance(vClientCode, ref vPos_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Reads vPos_ only after the service call has returned or thrown, because the
                // posting happens after the try block on the same task.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.PersonalbalanceCompleted != null) {
                        this.PersonalbalanceCompleted(this, new PersonalbalanceCompletedEventArgs(new object[] {
                                mResult, vPos_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a single CashBankParam object and gets a string back; on failure the event's
        /// result is null. The object is captured by reference and read only when the task runs, so
        /// changes the caller makes to it before then can reach the service.
        /// </summary>
        public void CashBankProcedureAsync(Model.CashBankParam vCashBankParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Unlike the edit calls, there are no out values here, so the event array
                    // holds just this one string.
                    mResult = ServiceFactory.CreateDayToDayClient().CashBankProcedure(vCashBankParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CashBankProcedureCompleted != null) {
                        this.CashBankProcedureCompleted(this, new CashBankProcedureCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same shape as CashBankProcedureAsync, but with a JournalParam object and the journal
        /// operation. Its single string result goes through JournalProcedureCompleted, so a handler
        /// on one of these events never sees the other's results.
        /// </summary>
        public void JournalProcedureAsync(Model.JournalParam vJournalParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().JournalProcedure(vJournalParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Posting to the dispatcher also orders the completion after any UI work already
                // queued ahead of it at the same priority.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.JournalProcedureCompleted != null) {
                        this.JournalProcedureCompleted(this, new JournalProcedureCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns a clsZipFile plus one out string, vJVDetail, so the event array is [result,
        /// vJVDetail]. InvoiceNo is forwarded between Mode and tcFinyear, exactly where the
        /// blocking call expects it.
        /// </summary>
        public void getJournalEditAsync(string vVoucherNO, string Mode, string InvoiceNo, string tcFinyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null and stays null in the event if the call fails.
                string vJVDetail = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getJournalEdit(out vJVDetail, vVoucherNO, Mode, InvoiceNo, tcFinyear);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getJournalEditCompleted != null) {
                        this.getJournalEditCompleted(this, new getJournalEditCompletedEventArgs(new object[] {
                                mResult, vJVDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Mode defaults to "ADD", ApplyGST to 0 and ServiceSate to an empty string, and those
        /// defaults are sent to the service unchanged. userState comes after them, so passing it
        /// positionally needs all three values first; naming it, as userState: x, avoids that.
        /// </summary>
        public void fnVoucherClientValidateAsync(string p_str, string p_msg, bool VouIncFirst, string Mode= "ADD", int ApplyGST= 0, string ServiceSate= "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // p_msg travels by ref through this copy, so the message the service writes back
                // reaches the event while the caller's p_msg keeps its original value. The three
                // out locals below start as null.
                string p_msg_ = p_msg;
                string lcCode = default(string);
                string AccBankDet = default(string);
                string GSTDet = default(string);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Five values come back: the string result, the possibly rewritten message in
                    // p_msg_, and the out values lcCode, AccBankDet and GSTDet. The boolean and
                    // the optional arguments are only passed through.
                    mResult = ServiceFactory.CreateDayToDayClient().fnVoucherClientValidate(p_str, ref p_msg_, out lcCode, out AccBankDet, out GSTDet, VouIncFirst, Mode, ApplyGST, ServiceSate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.fnVoucherClientValidateCompleted != null) {
                        // The event array keeps that order, with the result at index 0 and GSTDet
                        // at index 4. Anything that reads these values by position depends on this
                        // order.
                        this.fnVoucherClientValidateCompleted(this, new fnVoucherClientValidateCompletedEventArgs(new object[] {
                                mResult, p_msg_, lcCode, AccBankDet, GSTDet}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns a double and has no out values. The event raised is showcashCompleted, with the
        /// caller's userState.
        /// </summary>
        public void showcashAsync(string tcCashbankcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Because the result is a value type, a failed call reports 0 rather than null. A
                // handler can tell a genuine 0 from a failure only by checking the exception.
                double mResult = default(double);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().showcash(tcCashbankcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.showcashCompleted != null) {
                        this.showcashCompleted(this, new showcashCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// cClientCode, the IsCheckLedgerBalance flag and cOptionType go to the service exactly as
        /// given. This wrapper makes no decision on any of them, so the flag's effect lives
        /// entirely in the service.
        /// </summary>
        public void CheckLedgerBalanceAsync(string cClientCode, bool IsCheckLedgerBalance, string cOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().CheckLedgerBalance(cClientCode, IsCheckLedgerBalance, cOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckLedgerBalanceCompleted != null) {
                        this.CheckLedgerBalanceCompleted(this, new CheckLedgerBalanceCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no request data, so userState is its only argument. If two of these calls run at
        /// once, they complete in whatever order the service answers, and only userState lets a
        /// handler match each completion to its call.
        /// </summary>
        public void GetNonPOABlockFundsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Still runs on the task, so even a parameterless call never blocks the thread
                    // that started it.
                    mResult = ServiceFactory.CreateDayToDayClient().GetNonPOABlockFunds();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetNonPOABlockFundsCompleted != null) {
                        this.GetNonPOABlockFundsCompleted(this, new GetNonPOABlockFundsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches one clsZipFile for lcLayoutCode. Handlers on GetFooterDetailCompleted receive it
        /// on the UI thread, or receive null with the exception if the call fails.
        /// </summary>
        public void GetFooterDetailAsync(string lcLayoutCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetFooterDetail(lcLayoutCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFooterDetailCompleted != null) {
                        this.GetFooterDetailCompleted(this, new GetFooterDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends one Liquidation object and returns a string. The object is read only when the task
        /// runs, so the caller should leave it unchanged until SaveFooterDetailCompleted fires.
        /// </summary>
        public void SaveFooterDetailAsync(Model.Liquidation LiquidationSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().SaveFooterDetail(LiquidationSC);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveFooterDetailCompleted != null) {
                        this.SaveFooterDetailCompleted(this, new SaveFooterDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the same Liquidation argument and result type as SaveFooterDetailAsync, but calls
        /// the update operation and raises UpdateFooterDetailCompleted. Choosing between save and
        /// update is up to the caller.
        /// </summary>
        public void UpdateFooterDetailAsync(Model.Liquidation LiquidationSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().UpdateFooterDetail(LiquidationSC);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateFooterDetailCompleted != null) {
                        this.UpdateFooterDetailCompleted(this, new UpdateFooterDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no request data and returns a clsZipFile through GetLayoutNameCompleted; with no
        /// subscriber, the result is discarded once the dispatcher runs the lambda.
        /// </summary>
        public void GetLayoutNameAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetLayoutName();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetLayoutNameCompleted != null) {
                        this.GetLayoutNameCompleted(this, new GetLayoutNameCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends only lcLayoutCode and gets a string back. A null or empty code is forwarded to the
        /// service unchanged, because this method checks nothing.
        /// </summary>
        public void DeleteFooterDetailAsync(string lcLayoutCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().DeleteFooterDetail(lcLayoutCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DeleteFooterDetailCompleted != null) {
                        this.DeleteFooterDetailCompleted(this, new DeleteFooterDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards pOptionName and returns a clsZipFile. The result reaches handlers through
        /// FillBeneficaryChargesCompleted on the UI thread.
        /// </summary>
        public void FillBeneficaryChargesAsync(string pOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().FillBeneficaryCharges(pOptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.FillBeneficaryChargesCompleted != null) {
                        this.FillBeneficaryChargesCompleted(this, new FillBeneficaryChargesCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// ExchCode and FirmNumber are both strings, so passing them in swapped order compiles
        /// without complaint; this wrapper forwards them strictly by position.
        /// </summary>
        public void BookTypeCodeAsync(string ExchCode, string FirmNumber, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().BookTypeCode(ExchCode, FirmNumber);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BookTypeCodeCompleted != null) {
                        this.BookTypeCodeCompleted(this, new BookTypeCodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The DateTime is forwarded as received, with no conversion in this method.
        /// tnAngleSelection and the other arguments are passed through in the order the blocking
        /// call declares them.
        /// </summary>
        public void NoDeliveryInfoAsync(string ExchBookTypeSettle, int tnAngleSelection, string tcOptionName, System.DateTime vTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().NoDeliveryInfo(ExchBookTypeSettle, tnAngleSelection, tcOptionName, vTransactionDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.NoDeliveryInfoCompleted != null) {
                        this.NoDeliveryInfoCompleted(this, new NoDeliveryInfoCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends NoDelivery and tcOptionName and returns a string through
        /// UpdateDelMarkingCompleted; on failure that string is null.
        /// </summary>
        public void UpdateDelMarkingAsync(string NoDelivery, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().UpdateDelMarking(NoDelivery, tcOptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateDelMarkingCompleted != null) {
                        this.UpdateDelMarkingCompleted(this, new UpdateDelMarkingCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Four string arguments are forwarded in order. Since they share one type, an out-of-order
        /// call still compiles and simply sends the wrong values, so named arguments are the way to
        /// stay in step with the blocking call.
        /// </summary>
        public void GetCllistTableAsync(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetCllistTable(tcCashstring, tcFostring, CalledFrom, lcFilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCllistTableCompleted != null) {
                        this.GetCllistTableCompleted(this, new GetCllistTableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Eleven arguments, most of them strings, go through positionally to the blocking call in
        /// the same order. The single DateTime, tdStartdate, is the third argument and the int
        /// marker the sixth.
        /// </summary>
        public void GetTranasactionDataAsync(string Cashsettlementfilter, string Fosettlementfilter, System.DateTime tdStartdate, string Clientfilter, string Scripfilter, int tnInstitutionalmarker, string Transactiontype, string Excashsettlementfilter, string ExFosettlementfilter, string tchecklockstatus, string tcTradesource, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // All eleven values were captured when the method was called. Strings and the
                    // DateTime cannot change afterwards, so the service receives exactly what the
                    // caller passed.
                    mResult = ServiceFactory.CreateDayToDayClient().GetTranasactionData(Cashsettlementfilter, Fosettlementfilter, tdStartdate, Clientfilter, Scripfilter, tnInstitutionalmarker, Transactiontype, Excashsettlementfilter, ExFosettlementfilter, tchecklockstatus, tcTradesource);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTranasactionDataCompleted != null) {
                        this.GetTranasactionDataCompleted(this, new GetTranasactionDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends lcFileName and returns a string result. Whatever the service does with the named
        /// file happens on the task, after this method has already returned.
        /// </summary>
        public void SetDeleteTransactionAsync(string lcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().SetDeleteTransaction(lcFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetDeleteTransactionCompleted != null) {
                        this.SetDeleteTransactionCompleted(this, new SetDeleteTransactionCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// lcFilter defaults to "", tnRecalculatebrokerage to 0 and loRow to null, and all three
        /// are sent as given. A null loRow therefore reaches the service as null rather than being
        /// replaced here.
        /// </summary>
        public void getBrTrnClientlisttableAsync(string tcCashstring, string tcFostring, string CalledFrom, string tcOption, System.DateTime tdTransactiondate, string lcFilter= "", int tnRecalculatebrokerage= 0, Model.ModAutoBrTransTransfer loRow= null, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The eight request arguments keep their declared order, and userState is the
                    // only parameter left out of the service call.
                    mResult = ServiceFactory.CreateDayToDayClient().getBrTrnClientlisttable(tcCashstring, tcFostring, CalledFrom, tcOption, tdTransactiondate, lcFilter, tnRecalculatebrokerage, loRow);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrTrnClientlisttableCompleted != null) {
                        this.getBrTrnClientlisttableCompleted(this, new getBrTrnClientlisttableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends Clientcode and Calledfrom and returns a string through
        /// CheckActiveInactiveClientsCompleted. On failure the string is null and the exception
        /// carries the cause.
        /// </summary>
        public void CheckActiveInactiveClientsAsync(string Clientcode, string Calledfrom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().CheckActiveInactiveClients(Clientcode, Calledfrom);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckActiveInactiveClientsCompleted != null) {
                        this.CheckActiveInactiveClientsCompleted(this, new CheckActiveInactiveClientsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fifteen request arguments are forwarded positionally. This method does not check that
        /// tdStartdate is not later than tdEnddate; both dates go to the service exactly as passed.
        /// </summary>
        public void GetBrTransAsync(string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcTerminalfilter, int tnInstitutionalmarker, string tcProductfilter, string tcTransactiontype, string tcTerminalcodefilter, string tchecklockstatus, string tcTradenumber, string tcTradesource, string tcCpCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetBrTrans(tcCashsettlementfilter, tcFosettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcTerminalfilter, tnInstitutionalmarker, tcProductfilter, tcTransactiontype, tcTerminalcodefilter, tchecklockstatus, tcTradenumber, tcTradesource, tcCpCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Like every method here, the completion is posted only after the blocking call
                // has returned or thrown, so a slow service delays the event, not the caller.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBrTransCompleted != null) {
                        this.GetBrTransCompleted(this, new GetBrTransCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends lcFileName, ReplaceCode, ReplaceProdcutCode and OptionName and returns a
        /// clsZipFile. The int argument is a copied value, so later changes by the caller cannot
        /// affect it.
        /// </summary>
        public void getclientnetrateAsync(string lcFileName, string ReplaceCode, int ReplaceProdcutCode, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getclientnetrate(lcFileName, ReplaceCode, ReplaceProdcutCode, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getclientnetrateCompleted != null) {
                        this.getclientnetrateCompleted(this, new getclientnetrateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends one file name and returns a string through ClientradesforbrtrfCompleted.
        /// </summary>
        public void ClientradesforbrtrfAsync(string lcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().Clientradesforbrtrf(lcFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientradesforbrtrfCompleted != null) {
                        this.ClientradesforbrtrfCompleted(this, new ClientradesforbrtrfCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The exchange, book type and settlement values and their clear counterparts are forwarded
        /// as two groups of three, with tcXmlfile and tcTrantype between them. Swapping the two
        /// groups still compiles, because their types line up.
        /// </summary>
        public void UpdateClDailytraneditAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcXmlfile, string tcTrantype, string tcClearexchcode, string tcClearbooktypecode, int tnClearsettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().UpdateClDailytranedit(tcExchcode, tcBooktypecode, tnSettlement, tcXmlfile, tcTrantype, tcClearexchcode, tcClearbooktypecode, tnClearsettlement);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateClDailytraneditCompleted != null) {
                        this.UpdateClDailytraneditCompleted(this, new UpdateClDailytraneditCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// mList is captured by reference and read only when the task runs. Entries the caller adds
        /// or removes before then can change what the service receives, so keep the list unchanged
        /// until UpdateOfsTrftranCompleted fires.
        /// </summary>
        public void UpdateOfsTrftranAsync(System.Collections.Generic.List<Model.getSettlementMaster> mList, string tcXmlfile, string tcClientcode, string tcScripcode, System.DateTime tdTrandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().UpdateOfsTrftran(mList, tcXmlfile, tcClientcode, tcScripcode, tdTrandate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateOfsTrftranCompleted != null) {
                        this.UpdateOfsTrftranCompleted(this, new UpdateOfsTrftranCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Also takes a getSettlementMaster list, with the same rule: the list is read on the task,
        /// not at call time. The result is a clsZipFile, or null on failure.
        /// </summary>
        public void getOFSTrntrfdetAsync(System.Collections.Generic.List<Model.getSettlementMaster> mList, System.DateTime tdTransactiondate, string tcClientcode, string tcScripcode, string tcBuysell, string tcAllocationmethod, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getOFSTrntrfdet(mList, tdTransactiondate, tcClientcode, tcScripcode, tcBuysell, tcAllocationmethod);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getOFSTrntrfdetCompleted != null) {
                        this.getOFSTrntrfdetCompleted(this, new getOFSTrntrfdetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Like GetCllistTableAsync, but with an extra OptionType string and a different service
        /// operation; all five strings are forwarded positionally.
        /// </summary>
        public void GetDematShareClientListAsync(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetDematShareClientList(tcCashstring, tcFostring, CalledFrom, lcFilter, OptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDematShareClientListCompleted != null) {
                        this.GetDematShareClientListCompleted(this, new GetDematShareClientListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Eleven arguments, with the date range as the second and third, are forwarded unchanged.
        /// The last one, Option, is the only difference from GetAutoDematTransModificationAsync's
        /// parameter list.
        /// </summary>
        public void GetDematTransactionforDeleteAsync(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetDematTransactionforDelete(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus, Option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDematTransactionforDeleteCompleted != null) {
                        this.GetDematTransactionforDeleteCompleted(this, new GetDematTransactionforDeleteCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the file name, a date, a client code and a scrip code and returns a string. These
        /// are all strings or a DateTime, so nothing the caller does after this call can change
        /// what is sent.
        /// </summary>
        public void DeleteDematShareDeltionFileAsync(string lcFileName, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().DeleteDematShareDeltionFile(lcFileName, tdTransactionDate, tcClientCode, tcScripCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DeleteDematShareDeltionFileCompleted != null) {
                        this.DeleteDematShareDeltionFileCompleted(this, new DeleteDematShareDeltionFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The two dates and three filters pass straight through. The clsZipFile result reaches
        /// handlers through getPhysicalSharesForDeleteCompleted.
        /// </summary>
        public void getPhysicalSharesForDeleteAsync(string tcPhysicalsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getPhysicalSharesForDelete(tcPhysicalsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPhysicalSharesForDeleteCompleted != null) {
                        this.getPhysicalSharesForDeleteCompleted(this, new getPhysicalSharesForDeleteCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the same four-argument shape as DeleteDematShareDeltionFileAsync, but calls a
        /// different operation and raises setPhysicaltradesfordeleteCompleted with its string
        /// result.
        /// </summary>
        public void setPhysicaltradesfordeleteAsync(string tcXmlFilename, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().setPhysicaltradesfordelete(tcXmlFilename, tdTransactionDate, tcClientCode, tcScripCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setPhysicaltradesfordeleteCompleted != null) {
                        this.setPhysicaltradesfordeleteCompleted(this, new setPhysicaltradesfordeleteCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The settlement list is sent whole and read when the task runs. An empty list or a null
        /// reference is forwarded unchanged, so how those cases are treated depends on the service.
        /// </summary>
        public void CheckSettleLockAsync(System.Collections.Generic.List<Model.getSettlementMaster> tcSettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Returns only a string. Any detail about which settlements matched has to
                    // come through that string, since there are no out values.
                    mResult = ServiceFactory.CreateDayToDayClient().CheckSettleLock(tcSettlementfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckSettleLockCompleted != null) {
                        this.CheckSettleLockCompleted(this, new CheckSettleLockCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends one modDematshareInOutEdit object and returns a clsZipFile. The object is captured
        /// by reference, like the list parameters, and read on the task.
        /// </summary>
        public void getDematShareEditionDetAsync(Model.modDematshareInOutEdit param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getDematShareEditionDet(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDematShareEditionDetCompleted != null) {
                        this.getDematShareEditionDetCompleted(this, new getDematShareEditionDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends one DematshareInOutEditDet object and returns a clsZipFile through
        /// getDematShareEditionDetZoomCompleted.
        /// </summary>
        public void getDematShareEditionDetZoomAsync(Model.DematshareInOutEditDet listDematEditition, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getDematShareEditionDetZoom(listDematEditition);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDematShareEditionDetZoomCompleted != null) {
                        this.getDematShareEditionDetZoomCompleted(this, new getDematShareEditionDetZoomCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends two single objects and two lists, one named for edited rows and one for deleted
        /// rows, all captured by reference and read on the task. A null list is forwarded as null;
        /// the string result comes back through SaveDematShareEditionDetCompleted.
        /// </summary>
        public void SaveDematShareEditionDetAsync(Model.DematshareInOutEditDet listDematEdititionparam, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listDematEditition, Model.modDematshareInOutEdit param, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listdeleteditems, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The argument order of the blocking call is the same as this method's: the
                    // header object, the edited list, the parameter object, then the deleted list.
                    mResult = ServiceFactory.CreateDayToDayClient().SaveDematShareEditionDet(listDematEdititionparam, listDematEditition, param, listdeleteditems);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveDematShareEditionDetCompleted != null) {
                        this.SaveDematShareEditionDetCompleted(this, new SaveDematShareEditionDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// lcFilter defaults to "" when omitted and is sent as given. The other three strings are
        /// forwarded positionally, and the result is a clsZipFile.
        /// </summary>
        public void AutoDematCllistAsync(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter= "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().AutoDematCllist(tcCashstring, tcFostring, CalledFrom, lcFilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AutoDematCllistCompleted != null) {
                        this.AutoDematCllistCompleted(this, new AutoDematCllistCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Ten arguments go to the service in the declared order. This list is
        /// GetDematTransactionforDeleteAsync's list without its final Option argument, and it calls
        /// a different operation.
        /// </summary>
        public void GetAutoDematTransModificationAsync(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetAutoDematTransModification(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetAutoDematTransModificationCompleted != null) {
                        this.GetAutoDematTransModificationCompleted(this, new GetAutoDematTransModificationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no request data and returns a clsZipFile through GetCalloutDetailsCompleted. As
        /// everywhere in this class, the event fires even on failure, with a null result and the
        /// caught exception.
        /// </summary>
        public void GetCalloutDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The client comes from ServiceFactory on the task for this call alone;
                    // nothing in this class keeps it for later calls.
                    mResult = ServiceFactory.CreateDayToDayClient().GetCalloutDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Runs the handlers on the UI thread after the blocking call has finished, so the
                // thread that started the call never waits on the service.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCalloutDetailsCompleted != null) {
                        this.GetCalloutDetailsCompleted(this, new GetCalloutDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
