/*
 * Carries a named footer blob and a default flag as a data contract; CFOOTERBLOB serializes as
 * base64 and is null when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Liquidation
    {
        [DataMember]
        public byte[] CFOOTERBLOB { get; set; }

        [DataMember]
        public string CLETTERNAME { get; set; }

        [DataMember]
        public string CDEFAULT { get; set; }
    }
}
