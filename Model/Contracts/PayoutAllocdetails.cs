using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayoutAllocdetails
    {
        [DataMember]
        public string NBENTRANSFER { get; set; }

        [DataMember]
        public string NPICKUP { get; set; }

        [DataMember]
        public string Ugrowhandle { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string NDELQTY { get; set; }

        [DataMember]
        public string NHOLD { get; set; }

        [DataMember]
        public string NINTERRETENTION { get; set; }

        [DataMember]
        public string NTOBEGIVEN { get; set; }
    }
}
