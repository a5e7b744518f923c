/*
 * Parameter data contract that repeats most CTCL terminal fields in lowercase with ic, id or in
 * prefixes, and adds icexchcode, icfirmnumber and icuseraction. Dates travel as strings and pin
 * codes as longs, the opposite of the DateTime dates and string pin codes in CTCLterminalActiveSC.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CTCLterminalParam
    {
        [DataMember]
        public string icapprovedpersonusingctcl { get; set; }

        [DataMember]
        public string icauthorisedpersonname { get; set; }

        [DataMember]
        public string icconnectivitymode { get; set; }

        [DataMember]
        public string iccontactperson { get; set; }

        [DataMember]
        public string icctcladdress1 { get; set; }

        [DataMember]
        public string icctcladdress2 { get; set; }

        [DataMember]
        public string icctcladdress3 { get; set; }

        [DataMember]
        public string icctclcity { get; set; }

        [DataMember]
        public string icctclidnoalloted { get; set; }

        [DataMember]
        public string icctclidpurpose { get; set; }

        [DataMember]
        public string icctclidstatus { get; set; }

        [DataMember]
        public string icdesignation { get; set; }

        [DataMember]
        public string icemailid { get; set; }

        /// <summary>
        /// icexchcode, icfirmnumber and icuseraction have no counterpart in CTCLterminalActiveSC,
        /// and that class's CSUCCESSFLAG has none here.
        /// </summary>
        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfathername { get; set; }

        [DataMember]
        public string icfaxnumber { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icmapindetails { get; set; }

        [DataMember]
        public string icmarketsegment { get; set; }

        [DataMember]
        public string icnameofsubbroker { get; set; }

        [DataMember]
        public string icnatureofpayment { get; set; }

        [DataMember]
        public string icncfmregistration { get; set; }

        [DataMember]
        public string icpermanentaddress1 { get; set; }

        [DataMember]
        public string icpermanentaddress2 { get; set; }

        [DataMember]
        public string icpermanentaddress3 { get; set; }

        [DataMember]
        public string icpermanentaddress4 { get; set; }

        [DataMember]
        public string icresidentialaddress1 { get; set; }

        [DataMember]
        public string icresidentialaddress2 { get; set; }

        [DataMember]
        public string icresidentialaddress3 { get; set; }

        [DataMember]
        public string icresidentialaddress4 { get; set; }

        [DataMember]
        public string icstate { get; set; }

        [DataMember]
        public string icsubbrokersebiregno { get; set; }

        [DataMember]
        public string ictelephoneno1 { get; set; }

        [DataMember]
        public string ictradingmemberrelation { get; set; }

        /// <summary>
        /// icuseraction is a plain string, and this type places no limit on its values.
        /// </summary>
        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string icuserid { get; set; }

        [DataMember]
        public string icvsatleasedlineid { get; set; }

        /// <summary>
        /// The id members carry dates as strings, so any date format or an empty value deserializes
        /// without error; this type does no parsing.
        /// </summary>
        [DataMember]
        public string idctclidallotementdate { get; set; }

        [DataMember]
        public string idctcliddisabledate { get; set; }

        [DataMember]
        public string iddateofbirth { get; set; }

        [DataMember]
        public string idncfmvalidupto { get; set; }

        /// <summary>
        /// Pin codes are longs, so a leading zero is not preserved and a missing value reads as 0.
        /// </summary>
        [DataMember]
        public long inctclpincode { get; set; }

        [DataMember]
        public long inpermanentpincode { get; set; }

        [DataMember]
        public long inresidentialpincode { get; set; }
    }
}
