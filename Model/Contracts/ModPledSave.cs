/*
 * Data contract for one client holding: client, DP, ISIN and scrip codes plus four quantity
 * fields. All the quantities are strings, so any arithmetic needs parsing first, and a null or
 * blank value has to be handled before conversion.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModPledSave
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string NBALANCEQTY { get; set; }

        [DataMember]
        public string NFINALBALANCE { get; set; }

        [DataMember]
        public string NREQBALANCE { get; set; }

        [DataMember]
        public string NREQUESTEDQTY { get; set; }
    }
}
