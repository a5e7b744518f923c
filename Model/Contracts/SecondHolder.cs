/*
 * Groups string-only members by prefix for serialization: ccorr members, cper members, profile
 * codes, n-prefixed number fields, and the cinper, cipv and cname fields. Because every member is
 * a string, nothing is parsed or range-checked here. An unset member serializes as null, and
 * whatever text the caller assigns passes through unchanged. Member names double as serialized
 * element names, so a rename breaks peers that read the old name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SecondHolder
    {
        /// <summary>
        /// The ccorr group (addproof, Refid, addproofdt, country, state, othstate) mirrors the cper
        /// group below suffix for suffix, which lets the two be mapped onto each other member by
        /// member.
        /// </summary>
        [DataMember]
        public string ccorraddproof { get; set; }

        [DataMember]
        public string ccorrRefid { get; set; }

        /// <summary>
        /// Like every other member, this is held as a string, so no format is imposed on the value.
        /// </summary>
        [DataMember]
        public string ccorraddproofdt { get; set; }

        [DataMember]
        public string ccorrcountry { get; set; }

        [DataMember]
        public string ccorrstate { get; set; }

        [DataMember]
        public string ccorrothstate { get; set; }

        [DataMember]
        public string cperaddproof { get; set; }

        [DataMember]
        public string cperaddproofdt { get; set; }

        [DataMember]
        public string cperRefid { get; set; }

        [DataMember]
        public string cpercountry { get; set; }

        [DataMember]
        public string cperstate { get; set; }

        [DataMember]
        public string cperothstate { get; set; }

        [DataMember]
        public string cresistatus { get; set; }

        [DataMember]
        public string cnriresistate { get; set; }

        [DataMember]
        public string cannualincome { get; set; }

        [DataMember]
        public string cmaritalstatus { get; set; }

        [DataMember]
        public string cnetworth { get; set; }

        [DataMember]
        public string cnetworthdt { get; set; }

        [DataMember]
        public string cpoliticalconn { get; set; }

        [DataMember]
        public string cdocsubmitted { get; set; }

        [DataMember]
        public string cgender { get; set; }

        [DataMember]
        public string cregno { get; set; }

        [DataMember]
        public string cfathername { get; set; }

        [DataMember]
        public string coccupation { get; set; }

        [DataMember]
        public string coccupationdet { get; set; }

        [DataMember]
        public string cpanenclose { get; set; }

        [DataMember]
        public string cidproof { get; set; }

        [DataMember]
        public string cispanexempt { get; set; }

        [DataMember]
        public string cexemptcat { get; set; }

        [DataMember]
        public string cnationality { get; set; }

        [DataMember]
        public string cothers { get; set; }

        [DataMember]
        public string cadharno { get; set; }

        /// <summary>
        /// nstdno through nfaxno carry an n prefix yet are strings, so they keep any leading zeros
        /// or separators the caller supplies.
        /// </summary>
        [DataMember]
        public string nstdno { get; set; }

        [DataMember]
        public string nisdno { get; set; }

        [DataMember]
        public string nresino { get; set; }

        [DataMember]
        public string nofficeno { get; set; }

        [DataMember]
        public string nmobileno { get; set; }

        [DataMember]
        public string nfaxno { get; set; }

        [DataMember]
        public string cinperverify { get; set; }

        [DataMember]
        public string cipvdt { get; set; }

        [DataMember]
        public string cnameofper { get; set; }

        [DataMember]
        public string cnameofdesig { get; set; }

        [DataMember]
        public string cnameoforg { get; set; }
    }
}
