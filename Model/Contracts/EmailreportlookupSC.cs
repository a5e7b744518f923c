using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailreportlookupSC
    {
        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public DateTime DSTARTDATE { get; set; }

        [DataMember]
        public int NINTERVALDAYS { get; set; }
    }
}
