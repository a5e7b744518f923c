/*
 * Holds a client's master-level cost settings and a DP code and id pair for each of two prefixes.
 * Each cost kind (credit, debit, pledge, unpledge) comes as a MIN and PER pair, and HOLDINGCOST
 * stands alone. All of them are strings, so any arithmetic needs parsing first.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getclimastdpidmast
    {
        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CREDITCOSTMIN { get; set; }

        [DataMember]
        public string CREDITCOSTPER { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string DEBITCOSTMIN { get; set; }

        [DataMember]
        public string DEBITCOSTPER { get; set; }

        [DataMember]
        public string HOLDINGCOST { get; set; }

        [DataMember]
        public string PLEDGECOSTMIN { get; set; }

        [DataMember]
        public string PLEDGECOSTPER { get; set; }

        [DataMember]
        public string UNPLEDGECOSTMIN { get; set; }

        [DataMember]
        public string UNPLEDGECOSTPER { get; set; }

        /// <summary>
        /// These four keep lowercase names. A DataMember without an explicit Name uses the property
        /// name, so renaming them changes the wire names.
        /// </summary>
        [DataMember]
        public string ccdslpoadpcode { get; set; }

        [DataMember]
        public string ccdslpoadpid { get; set; }

        [DataMember]
        public string cnsdlpoadpcode { get; set; }

        [DataMember]
        public string cnsdlpoadpid { get; set; }
    }
}
