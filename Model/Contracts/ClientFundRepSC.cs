/*
 * Carries one row of a client fund report as a data contract of mixed doubles and strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientFundRepSC
    {
        [DataMember]
        public string cExch { get; set; }

        /// <summary>
        /// Only the three amounts dInstitutional, dMarginFund and dTotFund are doubles. dTranDate,
        /// dNormClients and dClientMargin are strings despite their d prefix, so they carry
        /// whatever text the sender formatted.
        /// </summary>
        [DataMember]
        public double dInstitutional { get; set; }

        [DataMember]
        public double dMarginFund { get; set; }

        [DataMember]
        public double dTotFund { get; set; }

        [DataMember]
        public string dTranDate { get; set; }

        [DataMember]
        public string cRowState { get; set; }

        [DataMember]
        public string dNormClients { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string dClientMargin { get; set; }
    }
}
