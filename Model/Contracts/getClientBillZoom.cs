/*
 * Identifies one client bill line by exchange, settlement, book type, client and scrip codes.
 * NCRTRANNO and NDRTRANNO are int transaction numbers that default to 0, while NSETTLEMENT is a
 * string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientBillZoom
    {
        [DataMember]
        public int NCRTRANNO { get; set; }

        [DataMember]
        public int NDRTRANNO { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }
    }
}
