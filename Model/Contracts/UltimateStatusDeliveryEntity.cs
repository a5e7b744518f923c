/*
 * Carries one client and scrip row (codes, names, a branch code and a GridExpand flag) as
 * auto-properties. The five strings default to null and GridExpand to false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class UltimateStatusDeliveryEntity
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ScripCode { get; set; }

        [DataMember]
        public bool GridExpand { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string ScripName { get; set; }
    }
}
