using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DelSebiPayout
    {
        [DataMember]
        public string icbooktypecode { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string ictransactiondate { get; set; }

        [DataMember]
        public string icvoucherdate { get; set; }

        [DataMember]
        public string insettlement { get; set; }
    }
}
