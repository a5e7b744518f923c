/*
 * Carries one client's NEW-prefixed personal values and two address blocks, keyed by
 * NEWCCLIENTCODE. All 42 members are strings, so dates, amounts and codes pass through unparsed.
 * Member names are serialized exactly as spelled, including NEWBIETHPLACE, NEWBITRTHCOUNTRY and
 * NEWMOEHTERNAME, so a sender must match those spellings letter for letter.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EkycAddressFatcaDetails
    {
        /// <summary>
        /// The first twenty members use the upper-case NEW prefix; the address members below switch
        /// to New, and the serializer treats that case difference as part of each name.
        /// </summary>
        [DataMember]
        public string NEWBIETHPLACE { get; set; }

        [DataMember]
        public string NEWBIETHSTATE { get; set; }

        [DataMember]
        public string NEWBITRTHCOUNTRY { get; set; }

        [DataMember]
        public string NEWTAXIDNO { get; set; }

        [DataMember]
        public string NEWANNUALINCOME { get; set; }

        [DataMember]
        public string NEWCCLIENTCODE { get; set; }

        [DataMember]
        public string NEWFATHERSPOUSE { get; set; }

        [DataMember]
        public string NEWFATHERSPOUSENAME { get; set; }

        [DataMember]
        public string NEWFATHERSPOUSEPREFIX { get; set; }

        [DataMember]
        public string NEWMARITALSTATUS { get; set; }

        [DataMember]
        public string NEWMOEHTERNAME { get; set; }

        [DataMember]
        public string NEWMOTHERPREFIX { get; set; }

        [DataMember]
        public string NEWNATIONALITY { get; set; }

        [DataMember]
        public string NEWNETWORTH { get; set; }

        /// <summary>
        /// A date held as text, like the EXPDT and ISSUEDT members below, so its format is whatever
        /// the producer wrote.
        /// </summary>
        [DataMember]
        public string NEWNETWORTHDATE { get; set; }

        [DataMember]
        public string NEWOCCUPATION { get; set; }

        [DataMember]
        public string NEWOTHERGENDER { get; set; }

        [DataMember]
        public string NEWOTHERNATIONALITY { get; set; }

        [DataMember]
        public string NEWOTHEROCCUPATION { get; set; }

        [DataMember]
        public string NEWRESIDENTIALSTATUS { get; set; }

        /// <summary>
        /// The NewCORR block mirrors the NewPER block field for field: three lines, proof code,
        /// expiry, ID, issue date, city, country, pin and state. Only the three line members here
        /// carry an extra C, as in NewCCORRADDLINE1.
        /// </summary>
        [DataMember]
        public string NewCCORRADDLINE1 { get; set; }

        [DataMember]
        public string NewCCORRADDLINE2 { get; set; }

        [DataMember]
        public string NewCCORRADDLINE3 { get; set; }

        [DataMember]
        public string NewCORRADDPROOFCODE { get; set; }

        [DataMember]
        public string NewCORRADDPROOFEXPDT { get; set; }

        [DataMember]
        public string NewCORRADDPROOFID { get; set; }

        [DataMember]
        public string NewCORRADDPROOFISSUEDT { get; set; }

        [DataMember]
        public string NewCORRCITY { get; set; }

        [DataMember]
        public string NewCORRCOUNTRY { get; set; }

        [DataMember]
        public string NewCORRPIN { get; set; }

        [DataMember]
        public string NewCORRSTATE { get; set; }

        /// <summary>
        /// Permanent counterpart of the block above, with the same eleven fields; its line members
        /// are spelled NewPERADDLINE1 to 3, without the extra C.
        /// </summary>
        [DataMember]
        public string NewPERADDLINE1 { get; set; }

        [DataMember]
        public string NewPERADDLINE2 { get; set; }

        [DataMember]
        public string NewPERADDLINE3 { get; set; }

        [DataMember]
        public string NewPERADDPROOFCODE { get; set; }

        [DataMember]
        public string NewPERADDPROOFEXPDT { get; set; }

        [DataMember]
        public string NewPERADDPROOFID { get; set; }

        [DataMember]
        public string NewPERADDPROOFISSUEDT { get; set; }

        [DataMember]
        public string NewPERCITY { get; set; }

        [DataMember]
        public string NewPERCOUNTRY { get; set; }

        [DataMember]
        public string NewPERPIN { get; set; }

        [DataMember]
        public string NewPERSTATE { get; set; }
    }
}
