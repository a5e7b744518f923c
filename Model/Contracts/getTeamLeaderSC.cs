/*
 * Pairs a team leader's name with a code, both serializable strings that default to null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getTeamLeaderSC
    {
        [DataMember]
        public string CTeamleadername { get; set; }

        [DataMember]
        public string CTeamleadercode { get; set; }
    }
}
