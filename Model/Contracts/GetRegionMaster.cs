using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetRegionMaster
    {
        [DataMember]
        public string CROCODE { get; set; }

        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string CZOCODE { get; set; }

        [DataMember]
        public string CRONAME { get; set; }

        [DataMember]
        public string CZONAME { get; set; }

        [DataMember]
        public string PropertyChanged { get; set; }

        [DataMember]
        public string CREGIONCODE { get; set; }

        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CODE_DESC { get; set; }

        [DataMember]
        public string RECORDCODE { get; set; }

        [DataMember]
        public string REGIONCODE { get; set; }
    }
}
