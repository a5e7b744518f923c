/*
 * Serializable record with the same thirteen members and types as FullIntroducerMaster. The two
 * are separate types, so serializers treat them as different contracts even though their member
 * shapes match.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FullTeamLederMaster
    {
        [DataMember]
        public string CCODE { get; set; }

        [DataMember]
        public string CFINANCIALYEAR { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        /// <summary>
        /// A string despite the N prefix, so comparing row numbers orders them as text rather than
        /// numerically.
        /// </summary>
        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CNAME { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public int NPINCODE { get; set; }

        [DataMember]
        public string USERACTION { get; set; }
    }
}
