/*
 * A data contract with only a client code and a client name, both strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NotionalProfitLossSummaryEntity
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }
    }
}
