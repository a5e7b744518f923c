/*
 * Serializable row reused across lookups that holds incentive ranges and rates, account-opening
 * counts, product and category codes with limit values, brokerage fields, client, branch and PAN
 * identifiers, receipt and cheque numbers, date ranges and integer switches. A consumer fills only
 * the members it needs. The rest keep their defaults of null, zero, false or DateTime.MinValue and
 * are still written when the object is serialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class rmscatlookup
    {
        [DataMember]
        public string Cincentivetype { get; set; }

        /// <summary>
        /// STARTS and ENDRS are doubles, and nothing here checks that STARTS is not greater than
        /// ENDRS.
        /// </summary>
        [DataMember]
        public double ENDRS { get; set; }

        [DataMember]
        public int Naccountopen { get; set; }

        [DataMember]
        public int Naccountopencross { get; set; }

        [DataMember]
        public double Nincentiverate { get; set; }

        [DataMember]
        public double STARTS { get; set; }

        /// <summary>
        /// cClientCode and cClientcode differ only in case, and serialized names are
        /// case-sensitive. They are therefore two separate members, and a value set on one never
        /// appears in the other.
        /// </summary>
        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string userstate { get; set; }

        /// <summary>
        /// The raw bytes travel inline, so the payload size follows the data.
        /// </summary>
        [DataMember]
        public byte[] image { get; set; }

        [DataMember]
        public string tcoptname { get; set; }

        [DataMember]
        public string CALLLEVELCATEGORY { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CUCCCATEGORY { get; set; }

        [DataMember]
        public string CUSERLEVELCATEGORY { get; set; }

        /// <summary>
        /// The limit and code fields are strings here, but rmschildcat types NPRODUCTCODE as
        /// double, so copying between the two needs a parse.
        /// </summary>
        [DataMember]
        public string NCOMBINEDLIMIT { get; set; }

        [DataMember]
        public string NEXPOSURELIMIT { get; set; }

        [DataMember]
        public string NGROSSEXPOSUREDERLIMIT { get; set; }

        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string NTURNOVERLIMIT { get; set; }

        [DataMember]
        public string BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string DSQRS { get; set; }

        [DataMember]
        public string DSQUARE { get; set; }

        [DataMember]
        public string ROWID { get; set; }

        [DataMember]
        public string cOperation { get; set; }

        [DataMember]
        public string CACTIVE { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string cPangir { get; set; }

        [DataMember]
        public string cTermcode { get; set; }

        [DataMember]
        public string tcoldchequeno { get; set; }

        [DataMember]
        public string tcreceiptno { get; set; }

        /// <summary>
        /// When not set, these four DateTime range members default to DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdStartDate { get; set; }

        [DataMember]
        public DateTime tdEndDate { get; set; }

        [DataMember]
        public DateTime dtStartCreationDate { get; set; }

        [DataMember]
        public DateTime dtEndCreationDate { get; set; }

        [DataMember]
        public int tnIgnoreInst { get; set; }

        [DataMember]
        public int tnConsiderSet { get; set; }

        [DataMember]
        public int tnIgnoreSubBrok { get; set; }
    }
}
