/*
 * Data contract with the same client, DP, ISIN, scrip and quantity strings as ModPledSave, plus a
 * client name, mobile number, SMS text, a send-SMS flag and a DP transaction number. Every member
 * is a string, the quantities and the flag included, so any value is accepted here and numeric
 * work needs parsing. On the wire the members are ordered alphabetically, not as declared.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModPledgeReplLdgebalanceSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string NBALANCEQTY { get; set; }

        [DataMember]
        public string NDPTRANSACITONNO { get; set; }

        [DataMember]
        public string NFINALBALANCE { get; set; }

        [DataMember]
        public string NREQBALANCE { get; set; }

        [DataMember]
        public string NREQUESTEDQTY { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }
    }
}
