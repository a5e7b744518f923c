/*
 * Carries eight string parameters for one zonal action: year, firm, an action value, three address
 * lines, a code and a name. Nothing is validated here, and every member is null until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ZonalParam
    {
        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string iczonaladdress1 { get; set; }

        [DataMember]
        public string iczonaladdress2 { get; set; }

        [DataMember]
        public string iczonaladdress3 { get; set; }

        [DataMember]
        public string iczonalcode { get; set; }

        [DataMember]
        public string iczonalname { get; set; }
    }
}
