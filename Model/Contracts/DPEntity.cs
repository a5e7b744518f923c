/*
 * Data contract pairing two lowercase strings, dpcode and dpid, both null until assigned.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DPEntity
    {
        [DataMember]
        public string dpcode { get; set; }

        [DataMember]
        public string dpid { get; set; }
    }
}
