/*
 * Describes one grid row of DP code and id fields with account, exchange, product and flag strings
 * for a client. All members are strings except NDefault, a bool that sits beside the string
 * CDEFAULT. Nothing here keeps the two in step, so code that sets one should set the other if both
 * are read.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getclimastdpidgrid
    {
        [DataMember]
        public string CDPCDGRID { get; set; }

        [DataMember]
        public string CBENGRAC { get; set; }

        [DataMember]
        public string CDPIDGRID { get; set; }

        [DataMember]
        public string CDdpiflag { get; set; }

        [DataMember]
        public string CDEFAULT { get; set; }

        [DataMember]
        public string CRESTRICT { get; set; }

        [DataMember]
        public string CEXCH { get; set; }

        [DataMember]
        public string CMB { get; set; }

        [DataMember]
        public string CPOA { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CBENACNAME { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CDPTRANSACTIONNO { get; set; }

        [DataMember]
        public string CYN { get; set; }

        /// <summary>
        /// A bool cannot be null, so it is false whenever the payload omits it.
        /// </summary>
        [DataMember]
        public bool NDefault { get; set; }

        [DataMember]
        public string DELFLAG { get; set; }

        [DataMember]
        public string CBENAC { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPNAME { get; set; }
    }
}
