/*
 * Data contract of ic-prefixed string parameters for one commodity stamp setting: icchargeon,
 * description, company, stamp details, firm number, stamp code and user action, all null until
 * assigned.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CommoditySpecificParam
    {
        [DataMember]
        public string icchargeon { get; set; }

        [DataMember]
        public string iccommoditydesc { get; set; }

        [DataMember]
        public string iccompcode { get; set; }

        [DataMember]
        public string iccomstampdetails { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icstampcode { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}
