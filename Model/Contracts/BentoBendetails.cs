/*
 * Holds one serializable row that pairs a client and a scrip with beneficiary depository codes,
 * plus available stock, picked-up stock and a mismatch quantity as doubles. Indexvalue is the only
 * int member, and like the doubles it defaults to 0 when not supplied.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BentoBendetails
    {
        [DataMember]
        public double NSTKPICKUP { get; set; }

        [DataMember]
        public double NMISMATCHQTY { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CPOACLIENTDPID { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public double NSTKAVAILABLE { get; set; }

        [DataMember]
        public int Indexvalue { get; set; }
    }
}
