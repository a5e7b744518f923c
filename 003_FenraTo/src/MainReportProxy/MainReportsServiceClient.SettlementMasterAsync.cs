/*
 * Runs four report-service calls away from the calling thread and reports each outcome back as an
 * event. Each public Async method copies its arguments and the caller's userState into a new
 * private state object, which also holds a reference back to this client. It then queues that
 * object's worker method with Task.Factory.StartNew. The worker calls the service through the
 * client returned by ServiceFactory.CreateMainReportsClient and catches any exception. It then
 * posts the outcome to the WPF Application.Current dispatcher, where the matching Completed event
 * is raised if it has handlers. Nothing is returned to the caller, so success and failure are seen
 * only through those events.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading.Tasks;

namespace FenraTo.MainReportProxy
{
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        public event EventHandler<SetPaymentBatchReInitilizaionCompletedEventArgs> SetPaymentBatchReInitilizaionCompleted;

        /// <summary>
        /// Backed by ExportExcBankAccBalCompleted. Keep the pairing of each event with its own field unique, or one
        /// completion would reach another event's handlers.
        /// </summary>
        public event EventHandler<ExportExcBankAccBalCompletedEventArgs> ExportExcBankAccBalCompleted;

        public event EventHandler<getPreFinancialYearCompletedEventArgs> getPreFinancialYearCompleted;

        public event EventHandler<SaveActiveflagCompletedEventArgs> SaveActiveflagCompleted;

        public event EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted;

        public event EventHandler<getSYDALIASuperSaverCompletedEventArgs> getSYDALIASuperSaverCompleted;

        /// <summary>
        /// Returns as soon as the work is queued. The zip result and the four out values arrive
        /// later through getSettlementmasterCompleted, with userState passed through unchanged so a
        /// caller with several requests in flight can tell them apart.
        /// </summary>
        public void getSettlementmasterAsync(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTranDate, object userState = null)
        {
            // A fresh state object per call keeps concurrent requests from sharing arguments. ansl
            // lets the worker reach this client's event after this method has returned.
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
            // The Task is discarded and the worker catches its own exceptions, so a failure
            // surfaces as the event's error and never through the task.
            Task.Factory.StartNew(new Action(state.ansm));
        }

        /// <summary>
        /// Same flow as getSettlementmasterAsync but over the range tdstartdate to tdendDate. This
        /// service call has no out values, so the event carries only the zip result.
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
        /// Same flow as getSettlementmasterAsync with OtherFirmNumber added, and only the zip
        /// result is reported, through getOtherFirmSettlementmasterCompleted.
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
        /// Forwards all sixteen filter arguments, in this same order, to the service's
        /// Contclifilter. The contract number bounds are doubles and pass through unchanged.
        /// Completion is reported by ContclifilterCompleted.
        /// </summary>
        public void ContclifilterAsync(string tcClientfilter, DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCashClientFilter, string tcFutureClientFilter, string tcDigitalClientFilter, string tcNameFilter, object userState = null)
        {
            // The worker reads only this object, so a parameter not copied here would reach the
            // service as its type's default, such as 0 or null.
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

        // The state getSettlementmasterAsync captures; ansm runs the call on the worker and raises getSettlementmasterCompleted on the UI thread.
        private sealed class cer
        {
            public int tnAngleSelection;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public DateTime tdTranDate;
            public object userState;
            /// <summary>
            /// Used only to look up the subscribers of getSettlementmasterCompleted and as that
            /// event's sender.
            /// </summary>
            public MainReportsServiceClient ansl;

            public void ansm()
            {
                // The locals start null so the event can still be built when the service call
                // throws before producing values.
                Model.clsZipFile mResult = null;
                string PreTrdDate = default(string);
                string PreBankDate = default(string);
                string PreTrd2Date = default(string);
                string DateSetting = default(string);
                List<string> RoleButton = default(List<string>);
                Exception _Exception = null;
                try
                {
                    // The call goes through the client from ServiceFactory.CreateMainReportsClient
                    // rather than through ansl. The out values are written into the locals
                    // declared above.
                    mResult = ServiceFactory.CreateMainReportsClient().getSettlementmaster(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, out PreTrdDate, out PreBankDate, out PreTrd2Date, out DateSetting, out RoleButton);
                }
                catch (Exception ex)
                {
                    // Any exception is kept rather than rethrown, so it reaches handlers as the
                    // event's error. The cancelled flag passed below is always false.
                    _Exception = ex;
                }
                // Handlers run on the dispatcher of Application.Current, so they may update WPF
                // controls. This relies on a WPF application object existing when the worker
                // finishes. BeginInvoke only queues the raise and does not wait for it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The null check runs on the UI thread when the queued raise executes, so a
                    // handler removed before then is not called. Results are packed in call order:
                    // index 0 the zip file, 1 PreTrdDate, 2 PreBankDate, 3 PreTrd2Date, 4
                    // DateSetting and 5 RoleButton. Handlers that read by index depend on that
                    // order.
                    if (ansl.getSettlementmasterCompleted != null)
                        ansl.getSettlementmasterCompleted(ansl, new getSettlementmasterCompletedEventArgs(new object[] { mResult, PreTrdDate, PreBankDate, PreTrd2Date, DateSetting, RoleButton }, _Exception, false, userState));
                }));
            }
        }

        // The state getSettlementmasterwithtwodatesAsync captures; ansq runs the call on the worker and raises getSettlementmasterwithtwodatesCompleted on the UI thread.
        private sealed class cet
        {
            public int tnAngleSelection;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public DateTime tdstartdate;
            public DateTime tdendDate;
            public object userState;
            /// <summary>
            /// Used only to find the subscribers of getSettlementmasterwithtwodatesCompleted and as
            /// that event's sender.
            /// </summary>
            public MainReportsServiceClient ansp;

            public void ansq()
            {
                Model.clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    // Both dates are passed exactly as the caller gave them. The single zip result
                    // becomes index 0 of the event's result array.
                    mResult = ServiceFactory.CreateMainReportsClient().getSettlementmasterwithtwodates(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdstartdate, tdendDate);
                }
                catch (Exception ex)
                {
                    // Kept for the event rather than rethrown on the worker thread.
                    _Exception = ex;
                }
                // Marshals the raise onto the UI dispatcher without blocking this worker.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Checked at dispatch time on the UI thread. With no subscribers, the result
                    // is dropped.
                    if (ansp.getSettlementmasterwithtwodatesCompleted != null)
                        ansp.getSettlementmasterwithtwodatesCompleted(ansp, new getSettlementmasterwithtwodatesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state getOtherFirmSettlementmasterAsync captures; ansu runs the call on the worker and raises getOtherFirmSettlementmasterCompleted on the UI thread.
        private sealed class cev
        {
            public int tnAngleSelection;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public DateTime tdTranDate;
            public string OtherFirmNumber;
            public object userState;
            /// <summary>
            /// Used only to find the subscribers of getOtherFirmSettlementmasterCompleted and as
            /// that event's sender.
            /// </summary>
            public MainReportsServiceClient anst;

            public void ansu()
            {
                Model.clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    // OtherFirmNumber is forwarded as the last argument. The zip result becomes
                    // index 0 of the event's result array.
                    mResult = ServiceFactory.CreateMainReportsClient().getOtherFirmSettlementmaster(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, OtherFirmNumber);
                }
                catch (Exception ex)
                {
                    // Kept for the event so handlers see the failure together with a null result.
                    _Exception = ex;
                }
                // Queued on the Application.Current dispatcher so handlers run on the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // No subscribers at dispatch time means the outcome is silently dropped.
                    if (anst.getOtherFirmSettlementmasterCompleted != null)
                        anst.getOtherFirmSettlementmasterCompleted(anst, new getOtherFirmSettlementmasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }

        // The state ContclifilterAsync captures; ansy runs the call on the worker and raises ContclifilterCompleted on the UI thread.
        private sealed class cex
        {
            public string tcClientfilter;
            public DateTime tdTransactiondate;
            public int tnPrintbouncedcontract;
            public int tnOnlyfailures;
            public int tnAnglselection;
            public int tnEntirecontract;
            public double tnStartcontractno;
            public double tnEndcontractno;
            public string tcContractselfilter;
            public int tnIgnoresubbroker;
            public int tnIgnoreeconfirm;
            public int tnIgnoreFamily;
            public string tcCashClientFilter;
            public string tcFutureClientFilter;
            public string tcDigitalClientFilter;
            public string tcNameFilter;
            public object userState;
            /// <summary>
            /// Used only to find the subscribers of ContclifilterCompleted and as that event's
            /// sender.
            /// </summary>
            public MainReportsServiceClient ansx;

            public void ansy()
            {
                Model.clsZipFile mResult = null;
                Exception _Exception = null;
                try
                {
                    // The argument order must match the service signature exactly, because several
                    // neighbouring parameters share a type and would not be caught if swapped.
                    // Examples are the int flags from tnPrintbouncedcontract to tnEntirecontract
                    // and the four string filters at the end.
                    mResult = ServiceFactory.CreateMainReportsClient().Contclifilter(tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tnEntirecontract, tnStartcontractno, tnEndcontractno, tcContractselfilter, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCashClientFilter, tcFutureClientFilter, tcDigitalClientFilter, tcNameFilter);
                }
                catch (Exception ex)
                {
                    // Kept for the event rather than rethrown, so the worker always reaches the
                    // dispatch below.
                    _Exception = ex;
                }
                // Posted to the UI dispatcher so handlers may update WPF controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Raised only if ContclifilterCompleted has handlers when the queued action
                    // runs. The single zip result is at index 0, and userState is returned as
                    // given.
                    if (ansx.ContclifilterCompleted != null)
                        ansx.ContclifilterCompleted(ansx, new ContclifilterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }
        }
    }
}
