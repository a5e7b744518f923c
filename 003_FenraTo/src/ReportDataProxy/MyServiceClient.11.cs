namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Completion event for the liquidation layout call. Like every event below, it keeps its
        /// handlers in one backing delegate field and changes that field only through a lock-free
        /// compare-and-swap loop, so subscribing and unsubscribing from several threads at once
        /// never loses a handler.
        /// </summary>
        public event System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs> GetLiqLayoutDetail_WPFCompleted {
            add {
                // Take a snapshot of the current handler list first. Delegates are immutable, so
                // Combine builds a new list and leaves the snapshot as it was.
                var eventHandler = adpk;
                var updatedEventHandler = (System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                // The swap only succeeds if the field still holds the snapshot. If another thread
                // subscribed or unsubscribed in between, the comparison fails and the loop runs
                // again, so that thread's change is not overwritten.
                while (System.Threading.Interlocked.CompareExchange(ref adpk, updatedEventHandler, eventHandler) != eventHandler)
                {
                    // Re-read the field after a lost race and rebuild the new list from the latest
                    // value, not the old snapshot.
                    eventHandler = adpk;
                    updatedEventHandler = (System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                }
            }
            // Unsubscribing uses the same loop with Delegate.Remove. Removing a handler that was
            // never added leaves the list as it is, and removing the last handler sets the field
            // to null.
            remove {
                var eventHandler = adpk;
                // Remove takes out only the last matching occurrence, so a handler added twice has
                // to be removed twice before it stops firing.
                var updatedEventHandler = (System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                // If nothing changed between the read and the swap, this loop does not repeat. It
                // only spins while other threads keep changing the same field.
                while (System.Threading.Interlocked.CompareExchange(ref adpk, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpk;
                    updatedEventHandler = (System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                }
            }
        }
        
        /// <summary>
        /// Completion event for sending liquidation letter mail. Its handlers are kept in adpl with
        /// the same compare-and-swap pattern as above.
        /// </summary>
        public event System.EventHandler<SendLiquidationLetterMailCompletedEventArgs> SendLiquidationLetterMailCompleted {
            add {
                var eventHandler = adpl;
                var updatedEventHandler = (System.EventHandler<SendLiquidationLetterMailCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                // Each event has its own backing field, so a retry here never blocks or delays
                // changes to any other event.
                while (System.Threading.Interlocked.CompareExchange(ref adpl, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpl;
                    updatedEventHandler = (System.EventHandler<SendLiquidationLetterMailCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                }
            }
            remove {
                var eventHandler = adpl;
                var updatedEventHandler = (System.EventHandler<SendLiquidationLetterMailCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                // Unsubscribing compares against adpl alone. Changes to the other events' fields
                // never force a retry here.
                while (System.Threading.Interlocked.CompareExchange(ref adpl, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpl;
                    updatedEventHandler = (System.EventHandler<SendLiquidationLetterMailCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                }
            }
        }
        
        /// <summary>
        /// Completion event for the contract print call, backed by adpm. The field and the delegate
        /// type have to match in every line of both accessors, or handlers end up in the wrong list
        /// or the cast fails.
        /// </summary>
        public event System.EventHandler<GetExContractprintCompletedEventArgs> GetExContractprintCompleted {
            add {
                var eventHandler = adpm;
                var updatedEventHandler = (System.EventHandler<GetExContractprintCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                // The cast back to the typed EventHandler is needed because Delegate.Combine
                // returns the base Delegate type. The compare-and-swap works on references, so no
                // lock is held.
                while (System.Threading.Interlocked.CompareExchange(ref adpm, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpm;
                    updatedEventHandler = (System.EventHandler<GetExContractprintCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                }
            }
            remove {
                var eventHandler = adpm;
                var updatedEventHandler = (System.EventHandler<GetExContractprintCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                while (System.Threading.Interlocked.CompareExchange(ref adpm, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpm;
                    updatedEventHandler = (System.EventHandler<GetExContractprintCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                }
            }
        }
        
        /// <summary>
        /// Completion event for the cash equivalents call, backed by adpn.
        /// </summary>
        public event System.EventHandler<GetCashEquivalentsCompletedEventArgs> GetCashEquivalentsCompleted {
            add {
                var eventHandler = adpn;
                var updatedEventHandler = (System.EventHandler<GetCashEquivalentsCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                // If value is null, Combine returns the current list unchanged, so the swap
                // succeeds and nothing is added.
                while (System.Threading.Interlocked.CompareExchange(ref adpn, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpn;
                    updatedEventHandler = (System.EventHandler<GetCashEquivalentsCompletedEventArgs>)(System.Delegate.Combine(eventHandler, value));
                }
            }
            remove {
                var eventHandler = adpn;
                var updatedEventHandler = (System.EventHandler<GetCashEquivalentsCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                while (System.Threading.Interlocked.CompareExchange(ref adpn, updatedEventHandler, eventHandler) != eventHandler)
                {
                    eventHandler = adpn;
                    updatedEventHandler = (System.EventHandler<GetCashEquivalentsCompletedEventArgs>)(System.Delegate.Remove(eventHandler, value));
                }
            }
        }
        
        /// <summary>
        /// Completion event for the collateral register print call, backed by adpo. The lowercase
        /// name is the public event name, so subscribers must use that exact spelling.
        /// </summary>
        public event System.EventHandler<getCollateralRegisterPrintCompletedEventArgs> getCollateralRegisterPrintCompleted;
        
        /// <summary>
        /// Completion event for the opening balance master call, backed by adpp.
        /// </summary>
        public event System.EventHandler<GetDosOpbalMasterCompletedEventArgs> GetDosOpbalMasterCompleted;
        
        /// <summary>
        /// Completion event for the cash and bank details call, backed by adpq.
        /// </summary>
        public event System.EventHandler<getcashbankdetailsCompletedEventArgs> getcashbankdetailsCompleted;
        
        /// <summary>
        /// Completion event for the narration master call, backed by adpr.
        /// </summary>
        public event System.EventHandler<getDosNarrMastCompletedEventArgs> getDosNarrMastCompleted;
        
        /// <summary>
        /// Completion event for the brokerage call, backed by adps.
        /// </summary>
        public event System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompleted;
        
        /// <summary>
        /// Completion event for the exposure figures call, backed by adpt.
        /// </summary>
        public event System.EventHandler<getNbfcExpoCompletedEventArgs> getNbfcExpoCompleted;
        
        /// <summary>
        /// Completion event for the cash-segment report, backed by adpu. It is separate from the
        /// cash-segment details event below, so a handler on one never fires for the other.
        /// </summary>
        public event System.EventHandler<GetCashSegmentReportCompletedEventArgs> GetCashSegmentReportCompleted;
        
        /// <summary>
        /// Completion event for the cash-segment details call, backed by adpv.
        /// </summary>
        public event System.EventHandler<getCashSegmentDetailsCompletedEventArgs> getCashSegmentDetailsCompleted;
        
        /// <summary>
        /// Completion event for the net position export, backed by adpw.
        /// </summary>
        public event System.EventHandler<ExportNetPositionRptCompletedEventArgs> ExportNetPositionRptCompleted;
        
        /// <summary>
        /// Completion event for the cost-base PDF call, backed by adpx.
        /// </summary>
        public event System.EventHandler<CostBaseEtrPdfCompletedEventArgs> CostBaseEtrPdfCompleted;
        
        /// <summary>
        /// Completion event for the cash-segment cost-basis report, backed by adpy.
        /// </summary>
        public event System.EventHandler<getCashSegmentCostBasisRptCompletedEventArgs> getCashSegmentCostBasisRptCompleted;
        
        /// <summary>
        /// Completion event for the client bill report, backed by adpz. The client bill events that
        /// follow each have their own field, so a screen has to subscribe to each call it starts.
        /// </summary>
        public event System.EventHandler<getClientBillRptCompletedEventArgs> getClientBillRptCompleted;
        public event System.EventHandler<ExportClientBillRptCompletedEventArgs> ExportClientBillRptCompleted;

        public event System.EventHandler<GetClientBillDatFilesCompletedEventArgs> GetClientBillDatFilesCompleted;

        public event System.EventHandler<GetClientBillDatDownloadCompletedEventArgs> GetClientBillDatDownloadCompleted;

        public event System.EventHandler<getClientBillExportListCompletedEventArgs> getClientBillExportListCompleted;

        public event System.EventHandler<GetClientBillEntireBillRptCompletedEventArgs> GetClientBillEntireBillRptCompleted;

        public event System.EventHandler<GetClientBillDosReportCompletedEventArgs> GetClientBillDosReportCompleted;
    }
}
