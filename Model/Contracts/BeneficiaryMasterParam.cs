/*
 * Serializable parameter set of string identifiers and codes followed by four double values, all
 * plain auto-properties with no validation.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryMasterParam
    {
        [DataMember]
        public string icbendpcode { get; set; }

        [DataMember]
        public string icbendpid { get; set; }

        [DataMember]
        public string icdescription { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icmarginaccount { get; set; }

        [DataMember]
        public string icmarginexchangecode { get; set; }

        [DataMember]
        public string icsegment { get; set; }

        /// <summary>
        /// incmaccount, innbfcapprovedscrips, inproductcode and inpledgeaccount are doubles, so
        /// whole numbers sent through them stay exact only up to 2^53 (9,007,199,254,740,992) and
        /// compare as floating-point values.
        /// </summary>
        [DataMember]
        public double incmaccount { get; set; }

        [DataMember]
        public double innbfcapprovedscrips { get; set; }

        [DataMember]
        public double inproductcode { get; set; }

        [DataMember]
        public double inpledgeaccount { get; set; }
    }
}
