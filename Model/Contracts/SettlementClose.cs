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
        public string ShowMismatch { get; set; }

        [DataMember]
        public string tnAngleSelection { get; set; }

        [DataMember]
        public string Auctionstr { get; set; }

        [DataMember]
        public string CloseOutstr { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Marketdt { get; set; }

        [DataMember]
        public string Provisionalstr { get; set; }

        [DataMember]
        public string Reversalstr { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string Auctionint { get; set; }

        [DataMember]
        public string BuyInAcc { get; set; }

        [DataMember]
        public string CloseOutint { get; set; }

        [DataMember]
        public string PAYOUT_DATE_S { get; set; }

        [DataMember]
        public string Provisionalint { get; set; }

        [DataMember]
        public string Reversalint { get; set; }

        [DataMember]
        public string tcOperation { get; set; }

        [DataMember]
        public string tdTransactiondate { get; set; }

        [DataMember]
        public string tnAuctionExch { get; set; }

        [DataMember]
        public string tnReconciliation { get; set; }
    }
}
