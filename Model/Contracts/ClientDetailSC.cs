using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientDetailSC
    {
        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string Clientname { get; set; }

        [DataMember]
        public string Branchcode { get; set; }
    }
}
