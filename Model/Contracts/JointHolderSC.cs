/*
 * Serializable record holding two parallel sets of personal details. One uses plain names such as
 * CNAMEOFSH and CPANNUMBER, and the second mostly adds a T, such as CNAMEOFTH and CTPANNUMBER.
 * Dates, PIN codes and phone numbers are all strings, and only the two minor flags are ints, so
 * format checks and parsing belong to callers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JointHolderSC
    {
        [DataMember]
        public string CPREFIX { get; set; }

        [DataMember]
        public string CNAMEOFSH { get; set; }

        [DataMember]
        public string CRELATIONSHIP { get; set; }

        /// <summary>
        /// Dates of birth and passport dates are text, so nothing here enforces a format or checks
        /// that expiry falls after issue.
        /// </summary>
        [DataMember]
        public string DDATEOFBIRTH { get; set; }

        [DataMember]
        public string CPANNUMBER { get; set; }

        /// <summary>
        /// Int flag, 0 when absent; the type admits any integer, not only 0 and 1.
        /// </summary>
        [DataMember]
        public int NMINORFLAG { get; set; }

        /// <summary>
        /// The first set's address lines are CADDRESS1 to CADDRESS3, while the second set uses
        /// CADD1, CADD2 and CADDR3, so mapping code must pair them by hand.
        /// </summary>
        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        /// <summary>
        /// As a string, the PIN code keeps any leading zeros that an integer would drop; for
        /// example, "012345" stays six characters.
        /// </summary>
        [DataMember]
        public string NPINCODE { get; set; }

        [DataMember]
        public string CTELEPHONE1 { get; set; }

        [DataMember]
        public string CTELEPHONE2 { get; set; }

        [DataMember]
        public string CTELEPHONE3 { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        /// <summary>
        /// Fax exists only in the first set; the second set has no matching member.
        /// </summary>
        [DataMember]
        public string CFAXNO { get; set; }

        [DataMember]
        public string CPAGER { get; set; }

        [DataMember]
        public string CGENDER { get; set; }

        [DataMember]
        public string CNATIONALITY { get; set; }

        [DataMember]
        public string CMARITALSTATUS { get; set; }

        [DataMember]
        public string CPASSPORTNO { get; set; }

        [DataMember]
        public string CPASSPORTISSUEPLACE { get; set; }

        [DataMember]
        public string DPASSPORTISSUEDATE { get; set; }

        [DataMember]
        public string DPASSPORTEXPIRYDATE { get; set; }

        /// <summary>
        /// The second set starts here. Its members are independent of the first set, so copying
        /// details across is up to the caller.
        /// </summary>
        [DataMember]
        public string CTPREFIX { get; set; }

        [DataMember]
        public string CNAMEOFTH { get; set; }

        [DataMember]
        public string CTRELATIONSHIP { get; set; }

        [DataMember]
        public string DTDATEOFBIRTH { get; set; }

        [DataMember]
        public string CTPANNUMBER { get; set; }

        [DataMember]
        public int NTMINORFLAG { get; set; }

        [DataMember]
        public string CADD1 { get; set; }

        [DataMember]
        public string CADD2 { get; set; }

        [DataMember]
        public string CADDR3 { get; set; }

        [DataMember]
        public string CTEMAIL { get; set; }

        [DataMember]
        public string CTCOUNTRY { get; set; }

        [DataMember]
        public string CTSTATE { get; set; }

        [DataMember]
        public string CTCITY { get; set; }

        [DataMember]
        public string NTPINCODE { get; set; }

        /// <summary>
        /// The second set's phones are CTELE1 to CTELE3, not CTTELEPHONE1 to 3, so search by these
        /// names when mapping.
        /// </summary>
        [DataMember]
        public string CTELE1 { get; set; }

        [DataMember]
        public string CTELE2 { get; set; }

        [DataMember]
        public string CTELE3 { get; set; }

        [DataMember]
        public string CTMOBILE { get; set; }

        [DataMember]
        public string CTPAGER { get; set; }

        [DataMember]
        public string CTGENDER { get; set; }

        [DataMember]
        public string CTNATIONALITY { get; set; }

        [DataMember]
        public string CTMARITALSTATUS { get; set; }

        [DataMember]
        public string CTPASSPORTNO { get; set; }

        [DataMember]
        public string CTPASSPORTISSUEPLACE { get; set; }

        [DataMember]
        public string DTPASSPORTISSUEDATE { get; set; }

        [DataMember]
        public string DTPASSPORTEXPIRYDATE { get; set; }
    }
}
