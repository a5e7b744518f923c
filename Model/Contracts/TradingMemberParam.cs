/*
 * Request parameter set of seven string members naming client, exchange, trading-member and firm
 * codes, a user action and a financial year. Every member is a string, including inFinancialyear,
 * so no numeric check happens when the object is serialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TradingMemberParam
    {
        [DataMember]
        public string icClientcode { get; set; }

        [DataMember]
        public string icExchcode { get; set; }

        [DataMember]
        public string icTmclicode { get; set; }

        [DataMember]
        public string icTmcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string inFinancialyear { get; set; }
    }
}
