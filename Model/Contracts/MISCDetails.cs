using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MISCDetails
    {
        [DataMember]
        public string lstParam { get; set; }

        [DataMember]
        public string DFinEnddate { get; set; }

        [DataMember]
        public string DFinStdate { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string nBatchnumber { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }
    }
}
