namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// Every completion event below routes add and remove through the same two helpers, each
        /// with its own backing field. A new event needs its own field; sharing a field would mix
        /// handler lists whose argument types differ.
        /// </summary>
        public event System.EventHandler<getMasterDetailsCompletedEventArgs> getMasterDetailsCompleted {
            add { AddCompletedHandler(ref acpa, value); }
            remove { RemoveCompletedHandler(ref acpa, value); }
        }
        public event System.EventHandler<getBenMasterDetailsCompletedEventArgs> getBenMasterDetailsCompleted {
            add { AddCompletedHandler(ref acpb, value); }
            remove { RemoveCompletedHandler(ref acpb, value); }
        }
        public event System.EventHandler<getSubBrokerDetailsCompletedEventArgs> getSubBrokerDetailsCompleted {
            add { AddCompletedHandler(ref acpc, value); }
            remove { RemoveCompletedHandler(ref acpc, value); }
        }
        public event System.EventHandler<getGroupMasterDetailCompletedEventArgs> getGroupMasterDetailCompleted {
            add { AddCompletedHandler(ref acpd, value); }
            remove { RemoveCompletedHandler(ref acpd, value); }
        }
        public event System.EventHandler<getGroupingDetailsCompletedEventArgs> getGroupingDetailsCompleted {
            add { AddCompletedHandler(ref acpe, value); }
            remove { RemoveCompletedHandler(ref acpe, value); }
        }
        public event System.EventHandler<getOtherDetailsMasterCompletedEventArgs> getOtherDetailsMasterCompleted {
            add { AddCompletedHandler(ref acpf, value); }
            remove { RemoveCompletedHandler(ref acpf, value); }
        }
        public event System.EventHandler<getFirmBehaviourCompletedEventArgs> getFirmBehaviourCompleted {
            add { AddCompletedHandler(ref acpg, value); }
            remove { RemoveCompletedHandler(ref acpg, value); }
        }
        public event System.EventHandler<getLabelidentifierCompletedEventArgs> getLabelidentifierCompleted {
            add { AddCompletedHandler(ref acph, value); }
            remove { RemoveCompletedHandler(ref acph, value); }
        }
        public event System.EventHandler<getEditRecCompletedEventArgs> getEditRecCompleted {
            add { AddCompletedHandler(ref acpi, value); }
            remove { RemoveCompletedHandler(ref acpi, value); }
        }
        public event System.EventHandler<DematMasterCheckCompletedEventArgs> DematMasterCheckCompleted {
            add { AddCompletedHandler(ref acpj, value); }
            remove { RemoveCompletedHandler(ref acpj, value); }
        }
        public event System.EventHandler<getDuplicateClientCompletedEventArgs> getDuplicateClientCompleted {
            add { AddCompletedHandler(ref acpk, value); }
            remove { RemoveCompletedHandler(ref acpk, value); }
        }
        public event System.EventHandler<getDuplicatePanCardCompletedEventArgs> getDuplicatePanCardCompleted {
            add { AddCompletedHandler(ref acpl, value); }
            remove { RemoveCompletedHandler(ref acpl, value); }
        }
        public event System.EventHandler<getDuplicateTerminalCompletedEventArgs> getDuplicateTerminalCompleted {
            add { AddCompletedHandler(ref acpm, value); }
            remove { RemoveCompletedHandler(ref acpm, value); }
        }
        public event System.EventHandler<getJointHolderDetailsCompletedEventArgs> getJointHolderDetailsCompleted {
            add { AddCompletedHandler(ref acpn, value); }
            remove { RemoveCompletedHandler(ref acpn, value); }
        }
        public event System.EventHandler<getClientCodeTermcodeCompletedEventArgs> getClientCodeTermcodeCompleted {
            add { AddCompletedHandler(ref acpo, value); }
            remove { RemoveCompletedHandler(ref acpo, value); }
        }
        public event System.EventHandler<getFatcaDetailsCompletedEventArgs> getFatcaDetailsCompleted {
            add { AddCompletedHandler(ref acpp, value); }
            remove { RemoveCompletedHandler(ref acpp, value); }
        }
        public event System.EventHandler<GetScanImageCompletedEventArgs> GetScanImageCompleted {
            add { AddCompletedHandler(ref acpq, value); }
            remove { RemoveCompletedHandler(ref acpq, value); }
        }
        public event System.EventHandler<getCentralKycDetailsCompletedEventArgs> getCentralKycDetailsCompleted {
            add { AddCompletedHandler(ref acpr, value); }
            remove { RemoveCompletedHandler(ref acpr, value); }
        }
        public event System.EventHandler<getScanUploadMasterDetailsCompletedEventArgs> getScanUploadMasterDetailsCompleted {
            add { AddCompletedHandler(ref acps, value); }
            remove { RemoveCompletedHandler(ref acps, value); }
        }
        public event System.EventHandler<UdateScanUploadCompletedEventArgs> UdateScanUploadCompleted {
            add { AddCompletedHandler(ref acpt, value); }
            remove { RemoveCompletedHandler(ref acpt, value); }
        }
        public event System.EventHandler<GetScanUploadImageCompletedEventArgs> GetScanUploadImageCompleted {
            add { AddCompletedHandler(ref acpu, value); }
            remove { RemoveCompletedHandler(ref acpu, value); }
        }
        public event System.EventHandler<GetScanImageDetailsCompletedEventArgs> GetScanImageDetailsCompleted {
            add { AddCompletedHandler(ref acpv, value); }
            remove { RemoveCompletedHandler(ref acpv, value); }
        }
        public event System.EventHandler<getSubBrokMasterDetailCompletedEventArgs> getSubBrokMasterDetailCompleted {
            add { AddCompletedHandler(ref acpw, value); }
            remove { RemoveCompletedHandler(ref acpw, value); }
        }
        
        /// <summary>
        /// Lock-free add: combines the new handler into a snapshot of the field and publishes it
        /// only if the field still holds that snapshot. If another thread changed the field in
        /// between, CompareExchange returns the newer value and the loop retries on it, so no
        /// concurrent subscription is lost.
        /// </summary>
        private static void AddCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handlerField, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handlerField;
            System.EventHandler<TArgs> previous;
            do {
                previous = current;
                // Delegate.Combine returns a new delegate and leaves the snapshot unchanged, so a
                // failed exchange discards nothing shared. Combining with a null field yields just
                // the new handler, and a null value leaves the list as it was.
                System.EventHandler<TArgs> updated = (System.EventHandler<TArgs>)System.Delegate.Combine(previous, value);
                // The exchange succeeds only when the returned value is the snapshot itself. The
                // comparison is by reference, because delegate lists are immutable and every
                // change produces a new instance.
                current = System.Threading.Interlocked.CompareExchange(ref handlerField, updated, previous);
            } while (current != previous);
        }
    }
}
