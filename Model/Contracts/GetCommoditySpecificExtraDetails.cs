/*
 * Pairs a CHARGECODE string with an INTERNALDESCRIPTION string, both serialized under those names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCommoditySpecificExtraDetails
    {
        [DataMember]
        public string CHARGECODE { get; set; }

        [DataMember]
        public string INTERNALDESCRIPTION { get; set; }
    }
}
