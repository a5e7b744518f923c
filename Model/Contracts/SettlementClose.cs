/*
 * Holds settlement-close options: paired str and int members for Auction, CloseOut, Provisional
 * and Reversal, several tn-prefixed ints, and dates.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SettlementClose
    {
        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public bool ShowMismatch { get; set; }

        [DataMember]
        public int tnAngleSelection { get; set; }

        /// <summary>
        /// Each str member has an int twin further down (Auctionint, CloseOutint, Provisionalint,
        /// Reversalint). They are separate fields, and nothing here keeps a pair consistent.
        /// </summary>
        [DataMember]
        public string Auctionstr { get; set; }

        [DataMember]
        public string CloseOutstr { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public DateTime Marketdt { get; set; }

        [DataMember]
        public string Provisionalstr { get; set; }

        [DataMember]
        public string Reversalstr { get; set; }

        [DataMember]
        public int Settlement { get; set; }

        [DataMember]
        public int Auctionint { get; set; }

        [DataMember]
        public string BuyInAcc { get; set; }

        [DataMember]
        public int CloseOutint { get; set; }

        /// <summary>
        /// This is the only nullable DateTime, so it can arrive as null, whereas Marketdt and
        /// tdTransactiondate default to DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime? PAYOUT_DATE_S { get; set; }

        [DataMember]
        public int Provisionalint { get; set; }

        [DataMember]
        public int Reversalint { get; set; }

        [DataMember]
        public string tcOperation { get; set; }

        [DataMember]
        public DateTime tdTransactiondate { get; set; }

        [DataMember]
        public int tnAuctionExch { get; set; }

        [DataMember]
        public int tnReconciliation { get; set; }
    }
}
