using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoolDetailsparam
    {
        [DataMember]
        public string cClientfilter { get; set; }

        [DataMember]
        public string cRegionfilter { get; set; }

        [DataMember]
        public string cScripfilter { get; set; }

        [DataMember]
        public string cZonefilter { get; set; }

        [DataMember]
        public int nEntirebranch { get; set; }

        [DataMember]
        public int nEntireexchange { get; set; }

        [DataMember]
        public int nEntireregion { get; set; }

        [DataMember]
        public int nEntirezone { get; set; }

        [DataMember]
        public DateTime Enddate { get; set; }

        [DataMember]
        public DateTime Startdate { get; set; }

        [DataMember]
        public string cBranchfilter { get; set; }

        [DataMember]
        public string cDepository { get; set; }

        [DataMember]
        public string cExchangecode { get; set; }

        [DataMember]
        public string cTransactiontype { get; set; }

        [DataMember]
        public short nIncludedirectpayout { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public int NoofCopies { get; set; }

        [DataMember]
        public string OutputType { get; set; }
    }
}
