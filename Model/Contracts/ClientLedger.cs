/*
 * Holds one client's row of balance, margin, collateral and settlement figures together with
 * branch, dealer, family, zone and relationship codes. NSELECT marks whether the row is selected.
 * Most figures are doubles, but some are ints and some are strings. The value types differ across
 * members, so arithmetic across them needs conversion first. Sums of the double members carry
 * binary rounding, so callers should round before comparing or displaying.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientLedger
    {
        /// <summary>
        /// NSELECT deserializes as false when absent, so rows arrive unselected unless the sender
        /// set it.
        /// </summary>
        [DataMember]
        public bool NSELECT { get; set; }

        [DataMember]
        public string CIDEXIST { get; set; }

        /// <summary>
        /// NFUNDSETTLE and NSECSETTLE are ints while the related NFUNDSETTLECHECK is a double, so
        /// fractional values are dropped for the int members.
        /// </summary>
        [DataMember]
        public int NFUNDSETTLE { get; set; }

        [DataMember]
        public int NSECSETTLE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public double NCOLLATERAL { get; set; }

        [DataMember]
        public double NCREDITMARGIN { get; set; }

        [DataMember]
        public double NCURBALANCE { get; set; }

        [DataMember]
        public double NPLEDGEVALUE { get; set; }

        [DataMember]
        public double NSECURITYVALUE { get; set; }

        [DataMember]
        public double NSTOCKPAYIN { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CACTIVE { get; set; }

        [DataMember]
        public double NFUNDRETAIN { get; set; }

        [DataMember]
        public double NFUNDSETTLECHECK { get; set; }

        [DataMember]
        public double NMARGINAFTERPLEDGE { get; set; }

        [DataMember]
        public double NSECBEFORE { get; set; }

        [DataMember]
        public double NTOTALBALANCE { get; set; }

        /// <summary>
        /// nBalancemargin, nDoneTransaction and nSebi10000retain are strings despite their
        /// numeric-looking names. They hold whatever text the sender wrote and must be parsed
        /// before any arithmetic.
        /// </summary>
        [DataMember]
        public string nBalancemargin { get; set; }

        [DataMember]
        public string CDEALERCODE { get; set; }

        /// <summary>
        /// NAPPROVEDADHOC and NSETTLEAMT are ints, unlike the double balance members, so a
        /// fractional amount cannot be held here.
        /// </summary>
        [DataMember]
        public int NAPPROVEDADHOC { get; set; }

        [DataMember]
        public int NSETTLEAMT { get; set; }

        [DataMember]
        public string nDoneTransaction { get; set; }

        [DataMember]
        public string nSebi10000retain { get; set; }

        [DataMember]
        public string CBRANCHNAME { get; set; }

        [DataMember]
        public string CFAMILYCODE { get; set; }

        [DataMember]
        public string CINTRODUCER { get; set; }

        [DataMember]
        public string CRELATIONSHIPCODE { get; set; }

        [DataMember]
        public string CROCODE { get; set; }

        [DataMember]
        public string CRONAME { get; set; }

        [DataMember]
        public string CSUBFAMILY { get; set; }

        [DataMember]
        public string CTEAMLEADER { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public string CZOCODE { get; set; }

        [DataMember]
        public string CZONAME { get; set; }

        /// <summary>
        /// NCURRENTBALANCE is a separate member from NCURBALANCE above. Nothing here keeps the two
        /// equal.
        /// </summary>
        [DataMember]
        public double NCURRENTBALANCE { get; set; }
    }
}
