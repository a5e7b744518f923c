/*
 * Declares the completion events for the asynchronous operations of a WCF client proxy, one typed
 * event-args class per operation, plus a helper that adds a handler to such an event's delegate
 * field without locking. The helper retries a compare-and-swap until its combined delegate is
 * stored.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// These are field-like events, so inside this class each name can be used as its delegate
        /// field, for example passed by ref to AddCompletedHandler; outside the class only += and
        /// -= are allowed.
        /// </summary>
        public event System.EventHandler<getMasterDetailsCompletedEventArgs> getMasterDetailsCompleted;
        public event System.EventHandler<getBenMasterDetailsCompletedEventArgs> getBenMasterDetailsCompleted;
        public event System.EventHandler<getSubBrokerDetailsCompletedEventArgs> getSubBrokerDetailsCompleted;
        public event System.EventHandler<getGroupMasterDetailCompletedEventArgs> getGroupMasterDetailCompleted;
        public event System.EventHandler<getGroupingDetailsCompletedEventArgs> getGroupingDetailsCompleted;
        public event System.EventHandler<getOtherDetailsMasterCompletedEventArgs> getOtherDetailsMasterCompleted;
        public event System.EventHandler<getFirmBehaviourCompletedEventArgs> getFirmBehaviourCompleted;
        public event System.EventHandler<getLabelidentifierCompletedEventArgs> getLabelidentifierCompleted;
        public event System.EventHandler<getEditRecCompletedEventArgs> getEditRecCompleted;
        public event System.EventHandler<DematMasterCheckCompletedEventArgs> DematMasterCheckCompleted;
        public event System.EventHandler<getDuplicateClientCompletedEventArgs> getDuplicateClientCompleted;
        public event System.EventHandler<getDuplicatePanCardCompletedEventArgs> getDuplicatePanCardCompleted;
        public event System.EventHandler<getDuplicateTerminalCompletedEventArgs> getDuplicateTerminalCompleted;
        public event System.EventHandler<getJointHolderDetailsCompletedEventArgs> getJointHolderDetailsCompleted;
        public event System.EventHandler<getClientCodeTermcodeCompletedEventArgs> getClientCodeTermcodeCompleted;
        public event System.EventHandler<getFatcaDetailsCompletedEventArgs> getFatcaDetailsCompleted;
        public event System.EventHandler<GetScanImageCompletedEventArgs> GetScanImageCompleted;
        public event System.EventHandler<getCentralKycDetailsCompletedEventArgs> getCentralKycDetailsCompleted;
        public event System.EventHandler<getScanUploadMasterDetailsCompletedEventArgs> getScanUploadMasterDetailsCompleted;
        public event System.EventHandler<UdateScanUploadCompletedEventArgs> UdateScanUploadCompleted;
        public event System.EventHandler<GetScanUploadImageCompletedEventArgs> GetScanUploadImageCompleted;
        public event System.EventHandler<GetScanImageDetailsCompletedEventArgs> GetScanImageDetailsCompleted;
        public event System.EventHandler<getSubBrokMasterDetailCompletedEventArgs> getSubBrokMasterDetailCompleted;
        
        /// <summary>
        /// Adds value to the invocation list in handlerField. A null field yields just value, and a
        /// null value leaves the list unchanged.
        /// </summary>
        private static void AddCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handlerField, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handlerField;
            System.EventHandler<TArgs> previous;
            do {
                previous = current;
                // Combine builds a new delegate rather than changing previous, so other threads
                // reading the field never see a half-built list.
                System.EventHandler<TArgs> updated = (System.EventHandler<TArgs>)System.Delegate.Combine(previous, value);
                // The write happens only if the field still holds previous, and the call returns
                // what it found. For example, if two threads both read null and the first stores
                // A, the second gets A back, retries, and stores Combine(A, B), so no handler is
                // lost.
                current = System.Threading.Interlocked.CompareExchange(ref handlerField, updated, previous);
            } while (!object.ReferenceEquals(current, previous));
        }
    }
}
