/*
 * Data contract describing a CTCL terminal record through uppercase string members for addresses,
 * contacts, registration and status, plus four DateTime members and pin codes kept as strings.
 * Each member is serialized under its property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CTCLterminalActiveSC
    {
        /// <summary>
        /// Member names are uppercase and serialized as written; lowercase names in a payload would
        /// not match them, since data contract names are case-sensitive.
        /// </summary>
        [DataMember]
        public string CTRADINGMEMBERRELATION { get; set; }

        [DataMember]
        public string CAPPROVEDPERSONUSINGCTCL { get; set; }

        [DataMember]
        public string CAUTHORISEDPERSONNAME { get; set; }

        [DataMember]
        public string CCONNECTIVITYMODE { get; set; }

        [DataMember]
        public string CCONTACTPERSON { get; set; }

        /// <summary>
        /// Addresses come as numbered string members, three lines for the CTCL address and four
        /// each for the permanent and residential addresses, with no combined field.
        /// </summary>
        [DataMember]
        public string CCTCLADDRESS1 { get; set; }

        [DataMember]
        public string CCTCLADDRESS2 { get; set; }

        [DataMember]
        public string CCTCLADDRESS3 { get; set; }

        [DataMember]
        public string CCTCLCITY { get; set; }

        [DataMember]
        public string CCTCLIDNOALLOTED { get; set; }

        [DataMember]
        public string CCTCLIDPURPOSE { get; set; }

        [DataMember]
        public string CCTCLIDSTATUS { get; set; }

        [DataMember]
        public string CDESIGNATION { get; set; }

        [DataMember]
        public string CEMAILID { get; set; }

        [DataMember]
        public string CFATHERNAME { get; set; }

        [DataMember]
        public string CFAXNUMBER { get; set; }

        [DataMember]
        public string CMAPINDETAILS { get; set; }

        [DataMember]
        public string CMARKETSEGMENT { get; set; }

        [DataMember]
        public string CNAMEOFSUBBROKER { get; set; }

        [DataMember]
        public string CNATUREOFPAYMENT { get; set; }

        [DataMember]
        public string CNCFMREGISTRATION { get; set; }

        [DataMember]
        public string CPERMANENTADDRESS1 { get; set; }

        [DataMember]
        public string CPERMANENTADDRESS2 { get; set; }

        [DataMember]
        public string CPERMANENTADDRESS3 { get; set; }

        [DataMember]
        public string CPERMANENTADDRESS4 { get; set; }

        [DataMember]
        public string CRESIDENTIALADDRESS1 { get; set; }

        [DataMember]
        public string CRESIDENTIALADDRESS2 { get; set; }

        [DataMember]
        public string CRESIDENTIALADDRESS3 { get; set; }

        [DataMember]
        public string CRESIDENTIALADDRESS4 { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string CSUBBROKERSEBIREGNO { get; set; }

        /// <summary>
        /// CSUCCESSFLAG is a string, so this type does not limit its values.
        /// </summary>
        [DataMember]
        public string CSUCCESSFLAG { get; set; }

        [DataMember]
        public string CTELEPHONENO1 { get; set; }

        [DataMember]
        public string CUSERID { get; set; }

        [DataMember]
        public string CVSATLEASEDLINEID { get; set; }

        /// <summary>
        /// The four DateTime members are non-nullable, so a missing date reads as DateTime.MinValue
        /// rather than null, and an absent date cannot be told apart from that value.
        /// </summary>
        [DataMember]
        public DateTime DCTCLIDALLOTEMENTDATE { get; set; }

        [DataMember]
        public DateTime DCTCLIDDISABLEDATE { get; set; }

        [DataMember]
        public DateTime DDATEOFBIRTH { get; set; }

        [DataMember]
        public DateTime DNCFMVALIDUPTO { get; set; }

        /// <summary>
        /// Pin codes are strings here, so leading zeros survive, unlike the long pin code members
        /// in CTCLterminalParam.
        /// </summary>
        [DataMember]
        public string NCTCLPINCODE { get; set; }

        [DataMember]
        public string NPERMANENTPINCODE { get; set; }

        [DataMember]
        public string NRESIDENTIALPINCODE { get; set; }
    }
}
