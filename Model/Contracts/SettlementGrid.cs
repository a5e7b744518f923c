/*
 * Represents one grid row: a CLIENTNAME string and an int MISMATCH that is 0 when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SettlementGrid
    {
        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public int MISMATCH { get; set; }
    }
}
