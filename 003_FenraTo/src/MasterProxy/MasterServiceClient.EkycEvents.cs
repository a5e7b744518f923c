/*
 * Declares completion events for several eKYC, bank/demat, POA and broker-code operations on the
 * master service client, and adds two event-style async wrappers. Each wrapper runs the blocking
 * service call on a Task.Factory thread, using a fresh client from
 * ServiceFactory.CreateMasterClient. It catches any exception and then posts to the WPF
 * application dispatcher, so the completed event is raised on the UI thread. The result and any
 * out values go into the event args' object array, with cancelled always false and the caller's
 * userState passed through.
 */
namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        public event System.EventHandler<getEkycMainDetailsCompletedEventArgs> getEkycMainDetailsCompleted;

        public event System.EventHandler<getEkycDocDetailsCompletedEventArgs> getEkycDocDetailsCompleted;

        public event System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> getEkycpdfDocDetailsCompleted;

        public event System.EventHandler<getMobileEmailDetailsCompletedEventArgs> getMobileEmailDetailsCompleted;

        public event System.EventHandler<getEkycAddressDetailsCompletedEventArgs> getEkycAddressDetailsCompleted;

        public event System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> getEkycBankandDematDetailsCompleted;

        public event System.EventHandler<SaveREkycDetailsCompletedEventArgs> SaveREkycDetailsCompleted;

        public event System.EventHandler<GetEkychelperfileCompletedEventArgs> GetEkychelperfileCompleted;

        public event System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> saveEkychelperfiledetailsCompleted;

        public event System.EventHandler<CheckVolBrokCodeCompletedEventArgs> CheckVolBrokCodeCompleted;

        public event System.EventHandler<getPoatoNonPoaCompletedEventArgs> getPoatoNonPoaCompleted;

        public event System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> getBulkBankandDpDetailsCompleted;

        /// <summary>
        /// The body is empty, so calling it leaves tasks that are already running untouched.
        /// </summary>
        public void Abort() {
        }

        public void getSecurityNameAsync(string SecurityCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starting from default means the event still fires, with a null result, when the
                // call throws.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getSecurityName(SecurityCode);
                }
                catch (System.Exception e) {
                    // The exception is kept and handed to subscribers through the event args
                    // rather than faulting a task that nothing awaits.
                    _Exception = e;
                }
                // BeginInvoke queues the raise without blocking this worker, and handlers run on
                // the UI thread where they may touch controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscribers, the result and any captured exception are simply
                    // dropped.
                    if (this.getSecurityNameCompleted != null) {
                        this.getSecurityNameCompleted(this, new getSecurityNameCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetAMLLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // If the call throws before assigning them, count stays 0 and RoleButton stays
                // null in the raised args.
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetAMLLoad(out count, out RoleButton, RecordNum, AllRecords, tcCalledFor);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetAMLLoadCompleted != null) {
                        // The array follows the call's order of result then out values: mResult,
                        // count, RoleButton.
                        this.GetAMLLoadCompleted(this, new GetAMLLoadCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
