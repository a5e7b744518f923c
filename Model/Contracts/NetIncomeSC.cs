using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NetIncomeSC
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string cFirmNum { get; set; }

        [DataMember]
        public string CTOTALEXPENCES { get; set; }

        [DataMember]
        public string CTOTALINCOME { get; set; }

        [DataMember]
        public double NTOTEXPENCES { get; set; }

        [DataMember]
        public double NTOTINCOME { get; set; }
    }
}
