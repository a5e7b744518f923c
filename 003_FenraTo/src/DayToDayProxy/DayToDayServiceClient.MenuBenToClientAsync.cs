/*
 * Runs DayToDay service operations on thread-pool tasks so the caller's thread is not blocked.
 * MenuLevelAsync and bentoclientDetailsAsync catch any exception, gather the result and out
 * values, and post a Completed event back through the WPF application dispatcher. The other
 * methods only start a call on this client's own Channel and report nothing back. Only
 * bentoclientDetailsAsync checks TwoTier, which lets it run the business-logic class in-process
 * instead of calling the service.
 */
namespace FenraTo.DayToDayProxy
{
    using System.ServiceModel;

    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService
    {
        /// <summary>
        /// These completion events belong to further operations of this partial client; nothing in
        /// this file raises them.
        /// </summary>
        public event System.EventHandler<GetsearchtdsClientCompletedEventArgs> GetsearchtdsClientCompleted;

        public event System.EventHandler<getPoatoMarginPledgeCompletedEventArgs> getPoatoMarginPledgeCompleted;

        public event System.EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs> UpdatePoatoMarginPledgeCompleted;

        public event System.EventHandler<saveSEBIMtfOTPCompletedEventArgs> saveSEBIMtfOTPCompleted;

        public event System.EventHandler<getPledgeExecutiondtCompletedEventArgs> getPledgeExecutiondtCompleted;

        public event System.EventHandler<getproductdetailsCompletedEventArgs> getproductdetailsCompleted;

        public event System.EventHandler<ExchangerecpayconversionCompletedEventArgs> ExchangerecpayconversionCompleted;

        public void MenuLevelAsync(object userState = null) {
            // The method returns at once; the service call runs later on a thread-pool task.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int SessionLimit = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A fresh client from ServiceFactory is used here, not this instance's
                    // Channel. On an exception, mResult stays null and SessionLimit stays 0, and
                    // those defaults are still passed to the event.
                    mResult = ServiceFactory.CreateDayToDayClient().MenuLevel(out SessionLimit);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // BeginInvoke queues the event on the UI dispatcher, so handlers run on the WPF UI
                // thread and may touch controls; Application.Current must exist. The null check
                // also runs there, so a handler attached after the call began still gets the
                // result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.MenuLevelCompleted != null) {
                        this.MenuLevelCompleted(this, new MenuLevelCompletedEventArgs(new object[] {
                                mResult, SessionLimit}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetFirmMasterAsync(object userState = null)
        {
            // The GetFirmMaster result is not passed on and no Completed event is raised, so an
            // exception from the call stays inside the task.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.GetFirmMaster();
            });
        }

        public void bentoclientDetailsAsync(System.DateTime TranDate, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string POADate = default(string);
                string FinDrCr = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, bllBenToClient runs in-process with CurrentUserObj;
                    // otherwise a new service client is called. Both paths fill the same two out
                    // strings.
                    if (TwoTier)
                        mResult = new BLL.bllBenToClient(CurrentUserObj).bentoclientDetails(out POADate, out FinDrCr, TranDate, Option);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().bentoclientDetails(out POADate, out FinDrCr, TranDate, Option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.bentoclientDetailsCompleted != null) {
                        // The results are packed by position as mResult, POADate, FinDrCr. On
                        // failure they keep their null defaults and the exception travels with
                        // them; cancelled is always false.
                        this.bentoclientDetailsCompleted(this, new bentoclientDetailsCompletedEventArgs(new object[] {
                                mResult, POADate, FinDrCr}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void beneficiarytoclientAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, int tnHaircut, System.DateTime tdTransferdate, System.DateTime tdPayoutdate, System.DateTime tdTodaydate, System.DateTime tdHoldingupto, System.DateTime tdExecutiondate, string tcBendetails, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, short tnIncludefobal, string tcBranchFilter, string tcStatus, short tnProcessrequest, string tcDematdetails, string tcDpid, string tcBencolldetails, string tcGrossdetails, int tnIncludemargin, string tcFirmfilter, int tnMarformula, string ExcelFileName, int tnIsincheck, System.DateTime tdPledgedate, int tnTransfermodeclearance, string tcOption, string tcBenidxmlfile, int tnDonotSquareoff, int tnShortageAcoss, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // All 38 arguments go unchanged and in the same order to the Channel's
                // beneficiarytoclient. Nothing comes back to the caller and no event is raised.
                base.Channel.beneficiarytoclient(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tnHaircut, tdTransferdate, tdPayoutdate, tdTodaydate, tdHoldingupto, tdExecutiondate, tcBendetails, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tnIncludefobal, tcBranchFilter, tcStatus, tnProcessrequest, tcDematdetails, tcDpid, tcBencolldetails, tcGrossdetails, tnIncludemargin, tcFirmfilter, tnMarformula, ExcelFileName, tnIsincheck, tdPledgedate, tnTransfermodeclearance, tcOption, tcBenidxmlfile, tnDonotSquareoff, tnShortageAcoss);
            });
        }

        public void BentoClExpExclAsync(string tcXmlFile, string lcFileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // Both strings go straight to the Channel in the same fire-and-forget way, so any
                // outcome stays inside the task.
                base.Channel.BentoClExpExcl(tcXmlFile, lcFileName);
            });
        }
    }
}
