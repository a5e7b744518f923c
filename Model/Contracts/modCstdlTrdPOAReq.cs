/*
 * Flat serializable row of client, scrip, branch and other codes with stock and balance amounts,
 * plus bool flags for existing and deleted rows. Every member is an auto-property under
 * DataMember.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCstdlTrdPOAReq
    {
        [DataMember]
        public double nStkpickup { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public double nLedgerBalance { get; set; }

        [DataMember]
        public double nBidRate { get; set; }

        [DataMember]
        public string cCategory { get; set; }

        [DataMember]
        public string cScripcode { get; set; }

        [DataMember]
        public bool IsExitingRecord { get; set; }

        [DataMember]
        public double nStockValue { get; set; }

        /// <summary>
        /// The only nullable amount here, so it can be null where the other double members default
        /// to 0.
        /// </summary>
        [DataMember]
        public double? nStkavailable { get; set; }

        [DataMember]
        public string cScripname { get; set; }

        [DataMember]
        public string cStatus { get; set; }

        [DataMember]
        public int RowId { get; set; }

        [DataMember]
        public string cDpcode { get; set; }

        [DataMember]
        public string cDpid { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public bool IsDeletedRecord { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public string cIsincode { get; set; }

        /// <summary>
        /// nBlockPercentage and nBuyBackRate are strings, unlike the other n-prefixed amounts, so
        /// they carry whatever text is set with no numeric conversion.
        /// </summary>
        [DataMember]
        public string nBlockPercentage { get; set; }

        [DataMember]
        public string nBuyBackRate { get; set; }

        [DataMember]
        public double nMaxqtyallowed { get; set; }
    }
}
