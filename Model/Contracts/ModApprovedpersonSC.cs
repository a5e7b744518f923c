/*
 * Holds five strings as one data contract: CCEOHEAD, CREGIONHEAD, CRMCHEAD, CSTOCKHEAD and
 * NOPTIONPROVIDER, the last held as text despite its N prefix.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModApprovedpersonSC
    {
        [DataMember]
        public string CCEOHEAD { get; set; }

        [DataMember]
        public string CREGIONHEAD { get; set; }

        [DataMember]
        public string CRMCHEAD { get; set; }

        [DataMember]
        public string CSTOCKHEAD { get; set; }

        [DataMember]
        public string NOPTIONPROVIDER { get; set; }
    }
}
