/*
 * Carries one trade entry's fields as a data contract: client, branch, scrip, order, trade and
 * terminal identifiers as strings, with rates, quantities and codes as numbers. Paired members
 * such as CCLIENTCODE with CSOLDCLIENTCODE, and NFINALRATE with NSOLDFINALRATE, hold two values
 * side by side, and nothing here keeps them consistent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ManualTransEntryMTCParam
    {
        /// <summary>
        /// NFINALRATE is the only double; NORIGINALFINALRATE, NMARKETRATE, NSOLDFINALRATE and
        /// NSTRIKEPRICE are int, so 101.25 cannot be stored in them and an explicit cast from
        /// double drops it to 101.
        /// </summary>
        [DataMember]
        public double NFINALRATE { get; set; }

        [DataMember]
        public int NORIGINALFINALRATE { get; set; }

        [DataMember]
        public string COPTIONTYPE { get; set; }

        [DataMember]
        public int NMARKETRATE { get; set; }

        [DataMember]
        public int NQUANTITY { get; set; }

        [DataMember]
        public string COLDCLIENTID { get; set; }

        [DataMember]
        public int NDISPLAYQTY { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCTCLTERMINALID { get; set; }

        [DataMember]
        public string CORDERNUMBER { get; set; }

        /// <summary>
        /// Order and trade times are strings, so no time format is enforced.
        /// </summary>
        [DataMember]
        public string CORDERTIME { get; set; }

        [DataMember]
        public string CSAUDATYPE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSOLDCLIENTCODE { get; set; }

        [DataMember]
        public string CSOLDCLIENTNAME { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string CTRADENUMBER { get; set; }

        [DataMember]
        public string CTRADETIME { get; set; }

        [DataMember]
        public string CTRADINGMEMBERCODE { get; set; }

        /// <summary>
        /// The int members default to 0 when unset, so a zero cannot be told apart from a missing
        /// value.
        /// </summary>
        [DataMember]
        public int NAOPOFLAG { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public int NSOLDBROKPERCONTRACT { get; set; }

        [DataMember]
        public int NSOLDFINALRATE { get; set; }

        [DataMember]
        public int NSTRIKEPRICE { get; set; }

        /// <summary>
        /// nLotquantity starts with a lower-case n, unlike the other int members, and its
        /// serialized name keeps that casing.
        /// </summary>
        [DataMember]
        public int nLotquantity { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public int NBROKPERCONTRACT { get; set; }

        [DataMember]
        public string CACTIVE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CSOLDBRCODE { get; set; }
    }
}
