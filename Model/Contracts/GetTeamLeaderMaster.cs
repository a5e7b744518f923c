/*
 * Holds one row of string codes and a bool NSelect flag; strings arrive null and NSelect false
 * when a member is absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTeamLeaderMaster
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CTEAMLEADERSTATE { get; set; }
    }
}
