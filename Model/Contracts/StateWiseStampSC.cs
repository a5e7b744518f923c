/*
 * Carries one flat record of int, double and string members, with no logic of its own.
 * Similar-looking amounts use different types: nDeliverystampcharges is a double,
 * nBondDeliverystampcharges an int and nExAssstampcharges a string. Each consumer must therefore
 * convert according to the member it reads. Unset ints and doubles read as 0, and unset strings as
 * null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class StateWiseStampSC
    {
        [DataMember]
        public string cStampon { get; set; }

        [DataMember]
        public string Cstate { get; set; }

        [DataMember]
        public int ingstapplicable { get; set; }

        [DataMember]
        public string Ccashsearchcode { get; set; }

        /// <summary>
        /// NDAYMAXIMUMAMOUNT and NDAYMINIMUMAMOUNT are ints, so they cannot hold fractions. A
        /// double such as 12.75 must be cast and becomes 12, because the cast truncates.
        /// </summary>
        [DataMember]
        public int NDAYMAXIMUMAMOUNT { get; set; }

        [DataMember]
        public int NDAYMINIMUMAMOUNT { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public int nAgriJobstampcharges { get; set; }

        /// <summary>
        /// The Bond members are ints, unlike the double Delivery and Job members below, so they
        /// round-trip only whole numbers.
        /// </summary>
        [DataMember]
        public int nBondDeliverystampcharges { get; set; }

        [DataMember]
        public int nBondDeliverystampocharges { get; set; }

        [DataMember]
        public int nBondJobstampcharges { get; set; }

        [DataMember]
        public int nBondJobstampocharges { get; set; }

        [DataMember]
        public double nDeliverystampcharges { get; set; }

        [DataMember]
        public double nDeliverystampocharges { get; set; }

        [DataMember]
        public double nJobstampcharges { get; set; }

        [DataMember]
        public double nJobstampocharges { get; set; }

        /// <summary>
        /// nMaximumamount and nMinimumamount are doubles, while nDeliverymaximumamount and
        /// nJobminimumamount further down are strings. Nothing here checks any minimum against its
        /// maximum.
        /// </summary>
        [DataMember]
        public double nMaximumamount { get; set; }

        [DataMember]
        public double nMinimumamount { get; set; }

        [DataMember]
        public int nRecordstatus { get; set; }

        [DataMember]
        public string Cstampstate { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        /// <summary>
        /// JVDATE is text, not a DateTime, so its format is whatever the sender supplies.
        /// </summary>
        [DataMember]
        public string JVDATE { get; set; }

        [DataMember]
        public string JVNUMBER { get; set; }

        [DataMember]
        public string JVOOWNCODE { get; set; }

        [DataMember]
        public string NINCOMEFLAG { get; set; }

        [DataMember]
        public string NINVOICENO { get; set; }

        [DataMember]
        public string nDeliverymaximumamount { get; set; }

        [DataMember]
        public string nDeliveryminimumamount { get; set; }

        [DataMember]
        public string nExAssstampcharges { get; set; }

        [DataMember]
        public string nJobmaximumamount { get; set; }

        [DataMember]
        public string nJobminimumamount { get; set; }

        [DataMember]
        public string nOfferforsalecharges { get; set; }

        [DataMember]
        public string nOptionstampcharges { get; set; }

        [DataMember]
        public string nTakeovercharges { get; set; }
    }
}
