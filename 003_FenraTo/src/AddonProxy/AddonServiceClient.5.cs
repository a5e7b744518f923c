namespace FenraTo.AddonProxy {
    using System;
    using System.ServiceModel;

    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {

        /// <summary>
        /// The accessors combine the handler into the field rather than replacing it. Subscribing
        /// the same handler twice makes it run twice per completion, and one removal then drops
        /// only one copy.
        /// </summary>
        public event System.EventHandler<SaveChqRetDetailsCompletedEventArgs> SaveChqRetDetailsCompleted {
            add { abbd += value; }
            // Removing a handler that was never added leaves the field unchanged and does not
            // throw. Removing the last handler sets the field to null.
            remove { abbd -= value; }
        }

        /// <summary>
        /// Every event below follows the same pattern. Each one reads and writes only its own
        /// field, so subscribers to one completion never receive another's notification.
        /// </summary>
        public event System.EventHandler<getLastRowCboxCompletedEventArgs> getLastRowCboxCompleted {
            add { abbe += value; }
            remove { abbe -= value; }
        }

        public event System.EventHandler<getChqRetAuditDetailsCompletedEventArgs> getChqRetAuditDetailsCompleted {
            add { abbf += value; }
            remove { abbf -= value; }
        }

        public event System.EventHandler<getImportClientMasterCompletedEventArgs> getImportClientMasterCompleted {
            add { abbg += value; }
            remove { abbg -= value; }
        }

        public event System.EventHandler<GetDpMasterCompletedEventArgs> GetDpMasterCompleted {
            add { abbh += value; }
            remove { abbh -= value; }
        }

        public event System.EventHandler<getBasketBreakupCompletedEventArgs> getBasketBreakupCompleted {
            add { abbi += value; }
            remove { abbi -= value; }
        }

        public event System.EventHandler<getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted {
            add { abbj += value; }
            remove { abbj -= value; }
        }

        /// <summary>
        /// Each event's argument type matches its own operation, so a handler must be declared for
        /// exactly that args type. A handler written for a different operation's args will not
        /// compile against this event.
        /// </summary>
        public event System.EventHandler<UnMarkBankReconCompletedEventArgs> UnMarkBankReconCompleted {
            add { abbk += value; }
            remove { abbk -= value; }
        }

        public event System.EventHandler<getstockexhcangecodeCompletedEventArgs> getstockexhcangecodeCompleted {
            add { abbl += value; }
            remove { abbl -= value; }
        }

        public event System.EventHandler<UpdateBankRecoVoucherDateCompletedEventArgs> UpdateBankRecoVoucherDateCompleted {
            add { abbm += value; }
            remove { abbm -= value; }
        }

        public event System.EventHandler<getSettlementMasterCompletedEventArgs> getSettlementMasterCompleted {
            add { abbn += value; }
            remove { abbn -= value; }
        }

        public event System.EventHandler<getSpanPenaltyMastersCompletedEventArgs> getSpanPenaltyMastersCompleted {
            add { abbo += value; }
            remove { abbo -= value; }
        }

        public event System.EventHandler<UpdateSpanPenaltyCompletedEventArgs> UpdateSpanPenaltyCompleted {
            add { abbp += value; }
            remove { abbp -= value; }
        }

        public event System.EventHandler<getAccountDetailsCompletedEventArgs> getAccountDetailsCompleted {
            add { abbq += value; }
            remove { abbq -= value; }
        }

        public event System.EventHandler<VerifyDetailsCompletedEventArgs> VerifyDetailsCompleted {
            add { abbr += value; }
            remove { abbr -= value; }
        }

        public event System.EventHandler<GetFirmMasterCompletedEventArgs> GetFirmMasterCompleted {
            add { abbs += value; }
            remove { abbs -= value; }
        }

        public event System.EventHandler<LASClientAutoMarkupCompletedEventArgs> LASClientAutoMarkupCompleted {
            add { abbt += value; }
            remove { abbt -= value; }
        }

        public event System.EventHandler<ShortageTradeFileScCompletedEventArgs> ShortageTradeFileScCompleted {
            add { abbu += value; }
            remove { abbu -= value; }
        }

        public event System.EventHandler<getArbitrialCloseOutCompletedEventArgs> getArbitrialCloseOutCompleted {
            add { abbv += value; }
            remove { abbv -= value; }
        }

        public event System.EventHandler<ExchangeMasterCompletedEventArgs> ExchangeMasterCompleted {
            add { abbw += value; }
            remove { abbw -= value; }
        }

        public event System.EventHandler<NilBrokerageCompletedEventArgs> NilBrokerageCompleted {
            add { abbx += value; }
            remove { abbx -= value; }
        }

        /// <summary>
        /// This is the last event in the sequence. Any new operation needs its own event with a
        /// field that no other event uses, or its handlers would fire on the wrong completion.
        /// </summary>
        public event System.EventHandler<JournalVoucherReinitilizeCompletedEventArgs> JournalVoucherReinitilizeCompleted {
            add { abby += value; }
            remove { abby -= value; }
        }
    }
}
