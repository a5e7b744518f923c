using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBankPledgeScrip
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string NELIGIBLE { get; set; }

        [DataMember]
        public string NMAXLIMIT { get; set; }

        [DataMember]
        public string NVALFACTOR { get; set; }
    }
}
