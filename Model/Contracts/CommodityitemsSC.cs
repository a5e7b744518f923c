/*
 * Data contract pairing a commodity item string with a cFlag string, both null by default.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CommodityitemsSC
    {
        [DataMember]
        public string cCommitem { get; set; }

        [DataMember]
        public string cFlag { get; set; }
    }
}
