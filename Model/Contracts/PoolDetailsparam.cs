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
        public string nEntirebranch { get; set; }

        [DataMember]
        public string nEntireexchange { get; set; }

        [DataMember]
        public string nEntireregion { get; set; }

        [DataMember]
        public string nEntirezone { get; set; }

        [DataMember]
        public string Enddate { get; set; }

        [DataMember]
        public string Startdate { get; set; }

        [DataMember]
        public string cBranchfilter { get; set; }

        [DataMember]
        public string cDepository { get; set; }

        [DataMember]
        public string cExchangecode { get; set; }

        [DataMember]
        public string cTransactiontype { get; set; }

        [DataMember]
        public string nIncludedirectpayout { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string NoofCopies { get; set; }

        [DataMember]
        public string OutputType { get; set; }
    }
}
