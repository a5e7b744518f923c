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
        public string Trasdt { get; set; }

        [DataMember]
        public string SelectedBseEXchItem { get; set; }

        [DataMember]
        public string tcexSettlementfilter { get; set; }

        [DataMember]
        public string tnIntersettledetails { get; set; }

        [DataMember]
        public string Execdt { get; set; }

        [DataMember]
        public string FromDate { get; set; }

        [DataMember]
        public string Sharedt { get; set; }

        [DataMember]
        public string passDematEntries { get; set; }

        [DataMember]
        public string tnIgnorefirmnumber { get; set; }

        [DataMember]
        public string ToDate { get; set; }

        [DataMember]
        public string tcCashSettlementfilterExport { get; set; }

        [DataMember]
        public string tcDematfilter { get; set; }

        [DataMember]
        public string tcNodelfilter { get; set; }

        [DataMember]
        public string tcPhysicalfilter { get; set; }

        [DataMember]
        public string tnAcrossexchange { get; set; }

        [DataMember]
        public string tnClearbalance { get; set; }

        [DataMember]
        public string tnGrosspayout { get; set; }

        [DataMember]
        public string tnIgnorePartialdelivery { get; set; }

        [DataMember]
        public string tnIncludefobal { get; set; }

        [DataMember]
        public string tnIncludemargin { get; set; }

        [DataMember]
        public string tnPoaTransfer { get; set; }

        [DataMember]
        public string tnTransfermodeclearance { get; set; }

        [DataMember]
        public string DrCr { get; set; }

        [DataMember]
        public string Ledger { get; set; }

        [DataMember]
        public string tcFirmfilter { get; set; }
    }
}
