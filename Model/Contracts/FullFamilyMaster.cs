/*
 * A serializable master record made up mostly of string members. The exceptions are the ints
 * NACTIVE, NPINCODE and NAPPLYCHANGES, the DateTimes DCLOSEDATE and DOPENINGDATE, and the bool
 * NSelect. Every member is marked [DataMember], so all of them travel, under their property names.
 * Absent members take type defaults: null strings, 0 ints, false for NSelect and DateTime.MinValue
 * for the two dates.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FullFamilyMaster
    {
        [DataMember]
        public string CFIBSACCT { get; set; }

        [DataMember]
        public string COOWNCODE { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string CDOMICILE { get; set; }

        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CBLKFMLY { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CINSTITUTE { get; set; }

        [DataMember]
        public string COMGCTM { get; set; }

        [DataMember]
        public string COPTFLG { get; set; }

        [DataMember]
        public string CPANNO { get; set; }

        [DataMember]
        public string CREMARKS { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        /// <summary>
        /// Non-nullable, so a record sent without a close date comes back as DateTime.MinValue and
        /// cannot be told apart from that value.
        /// </summary>
        [DataMember]
        public DateTime DCLOSEDATE { get; set; }

        [DataMember]
        public DateTime DOPENINGDATE { get; set; }

        [DataMember]
        public string CATLASID { get; set; }

        [DataMember]
        public string CBROKPAIDACCT { get; set; }

        [DataMember]
        public string CEMAILID { get; set; }

        [DataMember]
        public string CFAX { get; set; }

        [DataMember]
        public string CFINANCIALYEAR { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CFUNDEPOSITACCT { get; set; }

        [DataMember]
        public string CGSTNO { get; set; }

        [DataMember]
        public string CINTAC { get; set; }

        [DataMember]
        public string CMASTERFRANCHISE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string COMGACRY { get; set; }

        [DataMember]
        public string CPINCODE { get; set; }

        [DataMember]
        public string CSHAREDEPOSITACCT { get; set; }

        [DataMember]
        public string CSTATUSTYPE { get; set; }

        /// <summary>
        /// An int, so an omitted value reads as 0, the same as an explicit 0.
        /// </summary>
        [DataMember]
        public int NACTIVE { get; set; }

        /// <summary>
        /// N-prefixed but typed string, so it serializes as text, unlike the neighbouring int
        /// members.
        /// </summary>
        [DataMember]
        public string NALLOWACC { get; set; }

        /// <summary>
        /// An int alongside the string CPINCODE; an int cannot keep leading zeros, so the two can
        /// differ for the same input.
        /// </summary>
        [DataMember]
        public int NPINCODE { get; set; }

        [DataMember]
        public string USERACTION { get; set; }

        [DataMember]
        public string cTcoption { get; set; }

        [DataMember]
        public string CSEGMENTDETAILS { get; set; }

        [DataMember]
        public int NAPPLYCHANGES { get; set; }

        /// <summary>
        /// A string despite the N prefix, so comparing row numbers orders them as text, with "10"
        /// before "9".
        /// </summary>
        [DataMember]
        public string NROWNUMBER { get; set; }

        /// <summary>
        /// A bool that defaults to false when absent from incoming data.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string crealfamilycode { get; set; }

        [DataMember]
        public string crealfamilyname { get; set; }

        [DataMember]
        public string CENDFAMILYCODE { get; set; }
    }
}
