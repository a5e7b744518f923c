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
        public string DSTARTDATE { get; set; }

        [DataMember]
        public string NINTERVALDAYS { get; set; }
    }
}
