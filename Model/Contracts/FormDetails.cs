/*
 * A serializable snapshot keyed by CCLIENTCODE, with one IsReadOnly bool; every other member is a
 * string whose name starts with OLD or Old. Date-like members such as OLDNETWORTHDATE and the
 * PROOFISSUEDT and PROOFEXPDT members are strings, so no date format is enforced. The OldCORR and
 * OldPER members form two matching groups: three address lines, proof code, id, issue and expiry
 * fields, city, country, pin and state. Because names are serialized as written, each property
 * must match the element name the sender uses.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FormDetails
    {
        [DataMember]
        public string OLDBIETHPLACE { get; set; }

        [DataMember]
        public string OLDBIETHSTATE { get; set; }

        [DataMember]
        public string OLDBITRTHCOUNTRY { get; set; }

        [DataMember]
        public string OLDTAXIDNO { get; set; }

        /// <summary>
        /// The only key-like member; nothing here requires it to be set before the object is sent.
        /// </summary>
        [DataMember]
        public string CCLIENTCODE { get; set; }

        /// <summary>
        /// The only bool in the contract; when not sent it defaults to false, the same as an
        /// explicit false.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string OLDANNUALINCOME { get; set; }

        [DataMember]
        public string OLDFATHERSPOUSE { get; set; }

        [DataMember]
        public string OLDFATHERSPOUSENAME { get; set; }

        [DataMember]
        public string OLDFATHERSPOUSEPREFIX { get; set; }

        [DataMember]
        public string OLDMARITALSTATUS { get; set; }

        [DataMember]
        public string OLDMOEHTERNAME { get; set; }

        [DataMember]
        public string OLDMOTHERPREFIX { get; set; }

        [DataMember]
        public string OLDNATIONALITY { get; set; }

        [DataMember]
        public string OLDNETWORTH { get; set; }

        [DataMember]
        public string OLDNETWORTHDATE { get; set; }

        [DataMember]
        public string OLDOCCUPATION { get; set; }

        [DataMember]
        public string OLDOTHERGENDER { get; set; }

        [DataMember]
        public string OLDOTHERNATIONALITY { get; set; }

        [DataMember]
        public string OLDOTHEROCCUPATION { get; set; }

        [DataMember]
        public string OLDRESIDENTIALSTATUS { get; set; }

        /// <summary>
        /// The prefix casing changes from OLD to Old here, and serialized names are case-sensitive,
        /// so each property must match the incoming element name exactly.
        /// </summary>
        [DataMember]
        public string OldCCORRADDLINE1 { get; set; }

        [DataMember]
        public string OldCCORRADDLINE2 { get; set; }

        [DataMember]
        public string OldCCORRADDLINE3 { get; set; }

        [DataMember]
        public string OldCORRADDPROOFCODE { get; set; }

        [DataMember]
        public string OldCORRADDPROOFEXPDT { get; set; }

        [DataMember]
        public string OldCORRADDPROOFID { get; set; }

        [DataMember]
        public string OldCORRADDPROOFISSUEDT { get; set; }

        [DataMember]
        public string OldCORRCITY { get; set; }

        [DataMember]
        public string OldCORRCOUNTRY { get; set; }

        /// <summary>
        /// The pin is held as a string, unlike the int NPINCODE in other contracts, so values pass
        /// through as text, leading zeros included.
        /// </summary>
        [DataMember]
        public string OldCORRPIN { get; set; }

        [DataMember]
        public string OldCORRSTATE { get; set; }

        [DataMember]
        public string OldPERADDLINE1 { get; set; }

        [DataMember]
        public string OldPERADDLINE2 { get; set; }

        [DataMember]
        public string OldPERADDLINE3 { get; set; }

        [DataMember]
        public string OldPERADDPROOFCODE { get; set; }

        [DataMember]
        public string OldPERADDPROOFEXPDT { get; set; }

        [DataMember]
        public string OldPERADDPROOFID { get; set; }

        [DataMember]
        public string OldPERADDPROOFISSUEDT { get; set; }

        [DataMember]
        public string OldPERCITY { get; set; }

        [DataMember]
        public string OldPERCOUNTRY { get; set; }

        [DataMember]
        public string OldPERPIN { get; set; }

        [DataMember]
        public string OldPERSTATE { get; set; }
    }
}
