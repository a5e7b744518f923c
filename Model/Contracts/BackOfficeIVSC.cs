/*
 * Carries further client details as a data contract. It holds origin state, gender, occupation,
 * position, marital status, nominee name and relation, PAN, birth date, address and phone lines,
 * and MCX participant codes. It also holds SPAN-named settings and several integer flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BackOfficeIVSC
    {
        [DataMember]
        public string CSTATEOFORIGIN { get; set; }

        [DataMember]
        public string CGENDER { get; set; }

        [DataMember]
        public string COCCUPATION { get; set; }

        [DataMember]
        public string CPOSITIONHELD { get; set; }

        [DataMember]
        public string CUNIQUEID { get; set; }

        [DataMember]
        public string CMARIATALSTATUS { get; set; }

        /// <summary>
        /// Members with the N prefix are mixed. NPOLITICALLYEXPOSED through NPASSONLOTWISE and
        /// NMINORFLAG are ints defaulting to 0, while NPINCODE, NSPANINTEREST and
        /// NNIFTYSPANBENPERCENT are strings.
        /// </summary>
        [DataMember]
        public int NPOLITICALLYEXPOSED { get; set; }

        [DataMember]
        public int NPOLITICALREL { get; set; }

        [DataMember]
        public int NORDERBROKERAGE { get; set; }

        [DataMember]
        public int NCONSOLIDATE { get; set; }

        [DataMember]
        public int NPASSONLOTWISE { get; set; }

        /// <summary>
        /// CCORPORATECINFLAG is a string stored apart from CCINNUMBER, so nothing here keeps the
        /// two consistent.
        /// </summary>
        [DataMember]
        public string CCORPORATECINFLAG { get; set; }

        [DataMember]
        public string CCINNUMBER { get; set; }

        [DataMember]
        public string CNAMEOFNOMINEE { get; set; }

        [DataMember]
        public string CPREFIX { get; set; }

        [DataMember]
        public string CRELATION { get; set; }

        /// <summary>
        /// CPANNO has the same spelling as cpanno in BackOfficeDataIIISC, apart from case, but the
        /// two types are separate and share no data.
        /// </summary>
        [DataMember]
        public string CPANNO { get; set; }

        /// <summary>
        /// DDATEOFBIRTH is a string and NMINORFLAG is stored separately, so this type derives
        /// neither from the other.
        /// </summary>
        [DataMember]
        public string DDATEOFBIRTH { get; set; }

        [DataMember]
        public int NMINORFLAG { get; set; }

        [DataMember]
        public string CADD1 { get; set; }

        [DataMember]
        public string CADD2 { get; set; }

        [DataMember]
        public string CADD3 { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        [DataMember]
        public string NPINCODE { get; set; }

        [DataMember]
        public string CTELE1 { get; set; }

        [DataMember]
        public string CTELE2 { get; set; }

        [DataMember]
        public string CTELE3 { get; set; }

        [DataMember]
        public string CFAXNO { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CPAGER { get; set; }

        [DataMember]
        public string CMCXCASHPARTICIPANT { get; set; }

        [DataMember]
        public string CMCXFOPARTICIPANT { get; set; }

        [DataMember]
        public string CRELATIONSHIPNAME { get; set; }

        [DataMember]
        public string NSPANINTEREST { get; set; }

        [DataMember]
        public string CSPANSTKBEN { get; set; }

        /// <summary>
        /// NNIFTYSPANBENPERCENT is a string, so a value such as "12.5" must be parsed into a number
        /// before use.
        /// </summary>
        [DataMember]
        public string NNIFTYSPANBENPERCENT { get; set; }
    }
}
