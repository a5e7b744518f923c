/*
 * Data contract of ic-prefixed string parameters for one commodity turnover setting, like
 * CommoditySpecificParam but with turnover code, scrip code and turnover details in place of
 * company, stamp code and stamp details.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CommodityTurnOverParam
    {
        [DataMember]
        public string icchargeon { get; set; }

        [DataMember]
        public string iccommoditydesc { get; set; }

        [DataMember]
        public string iccomturndetails { get; set; }

        [DataMember]
        public string iccturnovercode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}
