/*
 * Data contract for an address-proof lookup row: a code string and its description string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraAddressProofSC
    {
        [DataMember]
        public string Caddressproofcode { get; set; }

        [DataMember]
        public string Caddressproofdesc { get; set; }
    }
}
