/*
 * Holds CCHQRETCODE, four status strings and an int NDEFAULT in one data contract. NDEFAULT reads
 * as 0 when absent from the input.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModChequeStatusSC
    {
        [DataMember]
        public string CCHQRETCODE { get; set; }

        [DataMember]
        public string CFINALSTATUS { get; set; }

        [DataMember]
        public string CFIRSTSTATUS { get; set; }

        [DataMember]
        public string CSECONDSTATUS { get; set; }

        [DataMember]
        public string CTHIRDSTATUS { get; set; }

        [DataMember]
        public int NDEFAULT { get; set; }
    }
}
