/*
 * Bundles a branch master record as serializable parameters. It holds codes, names, addresses,
 * contacts, per-bank print locations, terminal settings, financial year and firm, and open and
 * close dates. Nearly every member is a string, including idopendate and idclosedate, so dates
 * travel as text in whatever format the sender uses and are not parsed here. Only inbranchpincode
 * and innoofcopies are numeric; both are doubles that default to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchMasterParam
    {
        [DataMember]
        public string icApregistrationno { get; set; }

        [DataMember]
        public string icCurFrontCode { get; set; }

        [DataMember]
        public string icFoFrontCode { get; set; }

        [DataMember]
        public string icPannumber { get; set; }

        [DataMember]
        public string icPrintBranch { get; set; }

        [DataMember]
        public string icSegmentdetails { get; set; }

        [DataMember]
        public string icaddress1 { get; set; }

        [DataMember]
        public string icaddress2 { get; set; }

        [DataMember]
        public string icaddress3 { get; set; }

        [DataMember]
        public string icauthsign1 { get; set; }

        [DataMember]
        public string icauthsign2 { get; set; }

        [DataMember]
        public string icbranchactive { get; set; }

        [DataMember]
        public string icbranchcity { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string icbranchcountry { get; set; }

        [DataMember]
        public string icbranchname { get; set; }

        [DataMember]
        public string icbranchstate { get; set; }

        [DataMember]
        public string icbranchtype { get; set; }

        [DataMember]
        public string iccitiprintlocation { get; set; }

        [DataMember]
        public string iccontactperson { get; set; }

        [DataMember]
        public string icctclbranchcode { get; set; }

        [DataMember]
        public string icctcldealercode { get; set; }

        [DataMember]
        public string icctclipaddress { get; set; }

        [DataMember]
        public string icdefaultcode { get; set; }

        [DataMember]
        public string icemail { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icftpdir { get; set; }

        [DataMember]
        public string ichdfcprintlocation { get; set; }

        [DataMember]
        public string iciciciprintlocation { get; set; }

        [DataMember]
        public string icidbiprintlocation { get; set; }

        [DataMember]
        public string icmobileno { get; set; }

        [DataMember]
        public string icrocode { get; set; }

        [DataMember]
        public string icscbprintlocation { get; set; }

        [DataMember]
        public string icservicebranch { get; set; }

        [DataMember]
        public string icsubbranchtype { get; set; }

        [DataMember]
        public string ictelephone1 { get; set; }

        /// <summary>
        /// A plain string with no defined or checked values in this type, so whatever action marker
        /// the sender supplies passes through unchanged.
        /// </summary>
        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string icutiprintlocation { get; set; }

        [DataMember]
        public string icyesbankprintlocation { get; set; }

        /// <summary>
        /// Held as a string, unlike BranchMasterSC.CLOSEDATE, which is a DateTime, so moving a
        /// value between the two needs explicit parsing or formatting.
        /// </summary>
        [DataMember]
        public string idclosedate { get; set; }

        [DataMember]
        public string idopendate { get; set; }

        /// <summary>
        /// A double, so a pincode loses any leading zeros, and non-digit characters cannot be
        /// stored at all.
        /// </summary>
        [DataMember]
        public double inbranchpincode { get; set; }

        /// <summary>
        /// A copy count held as a double; nothing here restricts it to a whole positive number.
        /// </summary>
        [DataMember]
        public double innoofcopies { get; set; }
    }
}
