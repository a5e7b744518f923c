/*
 * Data contract of eight ic-prefixed string members, serialized under those lowercase names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BrokerageSharingMasterParam
    {
        [DataMember]
        public string icbrokcode { get; set; }

        [DataMember]
        public string icbrokdetail { get; set; }

        [DataMember]
        public string icbrokname { get; set; }

        [DataMember]
        public string icbrokschemetype { get; set; }

        [DataMember]
        public string icchargesinterval { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        /// <summary>
        /// icuseraction is free text here, so any value, empty or null, passes serialization
        /// unchecked.
        /// </summary>
        [DataMember]
        public string icuseraction { get; set; }
    }
}
