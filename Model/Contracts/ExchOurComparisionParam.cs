using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchOurComparisionParam
    {
        [DataMember]
        public string tcBackend { get; set; }

        [DataMember]
        public string tcBranchfilter { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }

        [DataMember]
        public string tcMainstring { get; set; }

        [DataMember]
        public string tcOptionType { get; set; }

        [DataMember]
        public string tcProductFilter { get; set; }

        [DataMember]
        public string tcRegionfilter { get; set; }

        [DataMember]
        public string tcSubstring { get; set; }

        [DataMember]
        public string tcZonefilter { get; set; }

        [DataMember]
        public string tdEnddate { get; set; }

        [DataMember]
        public string tdStartdate { get; set; }

        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string tnDatasessionid { get; set; }

        [DataMember]
        public string tnEntireZone { get; set; }

        [DataMember]
        public string tnEntirebranch { get; set; }

        [DataMember]
        public string tnEntiredate { get; set; }

        [DataMember]
        public string tnEntireregion { get; set; }

        [DataMember]
        public string tnInclstkprice { get; set; }
    }
}
