/*
 * Serializable exchange row of five strings. CODE, Ex_Code and Exchange are separate members, so
 * each one has to be filled on its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchangeMaster
    {
        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string Ex_Code { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string Exchange { get; set; }
    }
}
