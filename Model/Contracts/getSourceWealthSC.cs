/*
 * Pairs CCode with CSWealth, two serializable strings that default to null when not supplied.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSourceWealthSC
    {
        [DataMember]
        public string CCode { get; set; }

        [DataMember]
        public string CSWealth { get; set; }
    }
}
