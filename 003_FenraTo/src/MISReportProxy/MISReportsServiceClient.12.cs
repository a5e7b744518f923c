namespace FenraTo.MISReportProxy {
    using System;
    using System.ServiceModel;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Subscribers are kept in the field adcr, and the accessors update it without a lock. Both
        /// accessors follow the same compare-and-swap loop, so concurrent add and remove calls from
        /// different threads cannot lose each other's changes.
        /// </summary>
        public event System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> getDormantSuspensionDetailCompleted {
            add {
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler = this.adcr;
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> eventHandler;
                do {
                    eventHandler = handler;
                    // Delegate.Combine returns a new delegate and leaves the snapshot unchanged,
                    // so a retry can simply combine again. Combining with a null value leaves the
                    // list as it was, and the same handler added twice is kept twice.
                    System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler2 = ((System.EventHandler<getDormantSuspensionDetailCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value)));
                    // CompareExchange stores handler2 only if adcr still holds the snapshot taken
                    // at the top of this pass, and it always returns the value adcr had. If
                    // another thread changed adcr in between, the returned value differs from the
                    // snapshot, the loop repeats with the newer value, and the combine is rebuilt
                    // on top of it.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adcr, handler2, eventHandler);
                }
                while ((System.Object)handler != (System.Object)eventHandler);
            }
            // Removing a handler from an empty list gives null, so adcr may be null after this
            // accessor runs. Any code that raises the event has to check for null first.
            remove {
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler = this.adcr;
                System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> eventHandler;
                do {
                    eventHandler = handler;
                    // Delegate.Remove takes out the last occurrence of value only. If value was
                    // never added, the list comes back unchanged and the swap writes the same
                    // reference back.
                    System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> handler2 = ((System.EventHandler<getDormantSuspensionDetailCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value)));
                    // Remove is retried the same way as add, so a subscriber that is removed while
                    // another thread is adding is not brought back by a stale snapshot.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adcr, handler2, eventHandler);
                }
                while ((System.Object)handler != (System.Object)eventHandler);
            }
        }
        
        /// <summary>
        /// TotalClient is sent exactly as given, and none of the arguments is checked here.
        /// </summary>
        public void SebiReportSaveAsync(System.DateTime TransDate, System.DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, System.DateTime tdVoucherDate, string BatchNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).SebiReportSave(TransDate, PayinDate, ModeofSettle, TotalClient, lcFileName, tdVoucherDate, BatchNo);
            });
        }
        
        /// <summary>
        /// tnUniqueMenuID is passed through as given.
        /// </summary>
        public void InsertClientTransferAsync(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).InsertClientTransfer(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
            });
        }
        
        /// <summary>
        /// The six brokerage values are sent in positional order, first through sixth. Swapping two
        /// of them still compiles.
        /// </summary>
        public void FambrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).Fambrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
            });
        }
        
        /// <summary>
        /// tnInclstkprice is an int flag and is forwarded as given.
        /// </summary>
        public void RobrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).Robrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
            });
        }
        
        public void getMisMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getMisMasterDetails();
            });
        }
        
        /// <summary>
        /// cSoftwaretype is the only thing that sets this apart from GetLayoutAsync, and it is
        /// forwarded as given.
        /// </summary>
        public void GetLayoutGridAsync(string reportCode, string reportName, string cSoftwaretype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutGrid(reportCode, reportName, cSoftwaretype);
            });
        }
        
        public void GetLayoutStreamGridAsync(string reportCode, string reportName, string cSoftwaretype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutStreamGrid(reportCode, reportName, cSoftwaretype);
            });
        }
    }
}
