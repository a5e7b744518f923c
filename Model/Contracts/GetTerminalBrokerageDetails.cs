/*
 * Holds one slab with double STARTS and ENDRS bounds, a double rate and a string BROKRS; nothing
 * here checks that STARTS is below ENDRS.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTerminalBrokerageDetails
    {
        [DataMember]
        public double BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public double ENDRS { get; set; }

        [DataMember]
        public double STARTS { get; set; }
    }
}
