/*
 * Carries a selection flag with a client code, status and firm number, plus an integer
 * lnTotDeleted count that reads 0 until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DelInactiveClients
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string lcClientCode { get; set; }

        [DataMember]
        public string lcStatus { get; set; }

        [DataMember]
        public string lcFirmNum { get; set; }

        [DataMember]
        public int lnTotDeleted { get; set; }
    }
}
