using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCstdlTrdPOAReq
    {
        [DataMember]
        public string nStkpickup { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string nLedgerBalance { get; set; }

        [DataMember]
        public string nBidRate { get; set; }

        [DataMember]
        public string cCategory { get; set; }

        [DataMember]
        public string cScripcode { get; set; }

        [DataMember]
        public string IsExitingRecord { get; set; }

        [DataMember]
        public string nStockValue { get; set; }

        [DataMember]
        public string nStkavailable { get; set; }

        [DataMember]
        public string cScripname { get; set; }

        [DataMember]
        public string cStatus { get; set; }

        [DataMember]
        public string RowId { get; set; }

        [DataMember]
        public string cDpcode { get; set; }

        [DataMember]
        public string cDpid { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string IsDeletedRecord { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public string cIsincode { get; set; }

        [DataMember]
        public string nBlockPercentage { get; set; }

        [DataMember]
        public string nBuyBackRate { get; set; }

        [DataMember]
        public string nMaxqtyallowed { get; set; }
    }
}
