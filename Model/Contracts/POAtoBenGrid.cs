/*
 * Carries one grid row as a data contract: a double NSTKPICKUP and seven strings. These members
 * are a subset of POAPayinGridEntity's, with the same names and types, but the two classes stay
 * separate types.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAtoBenGrid
    {
        [DataMember]
        public double NSTKPICKUP { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }
    }
}
