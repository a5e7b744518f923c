using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDirectPayoutparam
    {
        [DataMember]
        public string tcSettlementfilter { get; set; }

        [DataMember]
        public DateTime? Trasdt { get; set; }

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem { get; set; }

        [DataMember]
        public string tcexSettlementfilter { get; set; }

        [DataMember]
        public int tnIntersettledetails { get; set; }

        [DataMember]
        public DateTime? Execdt { get; set; }

        [DataMember]
        public DateTime? FromDate { get; set; }

        [DataMember]
        public DateTime? Sharedt { get; set; }

        [DataMember]
        public int passDematEntries { get; set; }

        [DataMember]
        public int tnIgnorefirmnumber { get; set; }

        [DataMember]
        public DateTime? ToDate { get; set; }

        [DataMember]
        public string tcCashSettlementfilterExport { get; set; }

        [DataMember]
        public string tcDematfilter { get; set; }

        [DataMember]
        public string tcNodelfilter { get; set; }

        [DataMember]
        public string tcPhysicalfilter { get; set; }

        [DataMember]
        public int tnAcrossexchange { get; set; }

        [DataMember]
        public int tnClearbalance { get; set; }

        [DataMember]
        public int tnGrosspayout { get; set; }

        [DataMember]
        public int tnIgnorePartialdelivery { get; set; }

        [DataMember]
        public int tnIncludefobal { get; set; }

        [DataMember]
        public int tnIncludemargin { get; set; }

        [DataMember]
        public int tnPoaTransfer { get; set; }

        [DataMember]
        public int tnTransfermodeclearance { get; set; }

        [DataMember]
        public DateTime DrCr { get; set; }

        [DataMember]
        public DateTime Ledger { get; set; }

        [DataMember]
        public string tcFirmfilter { get; set; }
    }
}
