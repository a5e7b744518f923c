using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DPDetailsSC
    {
        [DataMember]
        public string Cdpcode { get; set; }

        [DataMember]
        public string Cdpid { get; set; }

        [DataMember]
        public long Ndptransno { get; set; }

        [DataMember]
        public string Cpoagiven { get; set; }

        [DataMember]
        public string Cbenaccount { get; set; }

        [DataMember]
        public string Cdefault { get; set; }

        [DataMember]
        public string Cdpproddesc { get; set; }

        [DataMember]
        public string Cexchangecode { get; set; }

        [DataMember]
        public string Cmarginbenifit { get; set; }

        [DataMember]
        public string Crestrict { get; set; }

        [DataMember]
        public bool Ndefault { get; set; }

        [DataMember]
        public short Productcode { get; set; }

        [DataMember]
        public string Productname { get; set; }

        [DataMember]
        public string CDprecoveryflag { get; set; }

        [DataMember]
        public string CDdpiflag { get; set; }

        [DataMember]
        public int nSpicenonpoa { get; set; }

        [DataMember]
        public int nSpicepoa { get; set; }

        [DataMember]
        public bool Cdeldpflag { get; set; }
    }
}
