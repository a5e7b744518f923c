/*
 * Carries one client's UCC record: name parts, PAN, category, agreement and birth dates, and a set
 * of document entries (passport, voter, registration, license, ration, lease, residence, gas,
 * insurance, telephone, electricity, society). Each entry is two or three strings followed by one
 * nullable date, and passport and license also have an expiry date. All dates are nullable, so any
 * entry can be left empty without a placeholder.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getcliuccdetails
    {
        /// <summary>
        /// Nullable, so a record may arrive without a row number.
        /// </summary>
        [DataMember]
        public int? NROWNUMBER { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string PANCARDNO { get; set; }

        [DataMember]
        public string UCCLIENTCAT { get; set; }

        /// <summary>
        /// Passport and license are the only entries with both an issue date and an expiry date.
        /// </summary>
        [DataMember]
        public string PASSPORTNO { get; set; }

        [DataMember]
        public string PASSPORTPLACE { get; set; }

        [DataMember]
        public DateTime? PASSPORTDT { get; set; }

        [DataMember]
        public DateTime? PASSPORTEXPDT { get; set; }

        [DataMember]
        public string VOTERID { get; set; }

        [DataMember]
        public string VOTERPLACE { get; set; }

        [DataMember]
        public DateTime? VOTERDT { get; set; }

        /// <summary>
        /// Registration is the only entry with three strings (number, authority, place) before its
        /// date.
        /// </summary>
        [DataMember]
        public string REGNO { get; set; }

        [DataMember]
        public string REGAUTH { get; set; }

        [DataMember]
        public string REGPLACE { get; set; }

        [DataMember]
        public DateTime? REGDT { get; set; }

        [DataMember]
        public string LICENSENO { get; set; }

        [DataMember]
        public string LICENSEPLACE { get; set; }

        [DataMember]
        public DateTime? LICENSEDT { get; set; }

        [DataMember]
        public DateTime? LICENSEEXPDT { get; set; }

        [DataMember]
        public string RATIONCARDNO { get; set; }

        [DataMember]
        public string RATIONPLACE { get; set; }

        [DataMember]
        public DateTime? RATIONDT { get; set; }

        /// <summary>
        /// The split name parts sit beside CLIENTNAME and UCCCLIENTNAME. Nothing in this type
        /// derives one from the others, so each must be filled separately.
        /// </summary>
        [DataMember]
        public string FNAME { get; set; }

        [DataMember]
        public string MNAME { get; set; }

        [DataMember]
        public string LNAME { get; set; }

        [DataMember]
        public string UCCCLIENTNAME { get; set; }

        [DataMember]
        public string UCCCONTACTPERSON { get; set; }

        [DataMember]
        public DateTime? UCCDTAGREEMENT { get; set; }

        /// <summary>
        /// Like every date here it is nullable, so an unset date is written as null rather than
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime? UCCDTDOB { get; set; }

        [DataMember]
        public string LEASENO { get; set; }

        [DataMember]
        public string LEASEPLACE { get; set; }

        /// <summary>
        /// This member and RESIDATE break the plain DT suffix used by the other entries, so code
        /// that matches members by suffix must list them explicitly.
        /// </summary>
        [DataMember]
        public DateTime? LEASEPREGDT { get; set; }

        [DataMember]
        public string RESINO { get; set; }

        [DataMember]
        public string RESIPLACE { get; set; }

        [DataMember]
        public DateTime? RESIDATE { get; set; }

        /// <summary>
        /// The bill entries for gas, telephone and electricity each use a provider, a bill number
        /// and a bill date.
        /// </summary>
        [DataMember]
        public string GASPROVIDER { get; set; }

        [DataMember]
        public string GASBILLNO { get; set; }

        [DataMember]
        public DateTime? GASBILLDT { get; set; }

        [DataMember]
        public string INSUNAME { get; set; }

        [DataMember]
        public string INSUPOLICY { get; set; }

        [DataMember]
        public DateTime? INSUDT { get; set; }

        [DataMember]
        public string TELPROVIDER { get; set; }

        [DataMember]
        public string TELBILLNO { get; set; }

        [DataMember]
        public DateTime? TELBILLDT { get; set; }

        [DataMember]
        public string ELECPROVIDER { get; set; }

        [DataMember]
        public string ELECBILLNO { get; set; }

        [DataMember]
        public DateTime? ELECBILLDT { get; set; }

        [DataMember]
        public string SOCMAINT { get; set; }

        [DataMember]
        public string SOCNAME { get; set; }

        [DataMember]
        public DateTime? SOCDT { get; set; }
    }
}
