/*
 * Carries one row of pledge request data in a serializable data contract. Only the first three
 * members are numeric; the rest, including the rate, factor, quantity and value members, are
 * strings kept exactly as set, with no parsing or checking here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoaMarginPledgeRequestSC
    {
        /// <summary>
        /// No Order is given, so members serialize in ordinal name order, and renaming a property
        /// changes both its element name and its position.
        /// </summary>
        [DataMember]
        public double NENTEREDQUANTITY { get; set; }

        [DataMember]
        public double NNEWENTEREDVALUE { get; set; }

        /// <summary>
        /// An int, so a value missing from a message arrives as 0 and cannot be told apart from an
        /// explicit zero.
        /// </summary>
        [DataMember]
        public int NALLOWABLE { get; set; }

        [DataMember]
        public string NMARKETRATE { get; set; }

        [DataMember]
        public string NVALFACTOR { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CPOADPCODE { get; set; }

        [DataMember]
        public string CPOADPID { get; set; }

        [DataMember]
        public string CPOAFLAG { get; set; }

        [DataMember]
        public string CPRODUCTCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        [DataMember]
        public string NEARMARKQTY { get; set; }

        [DataMember]
        public string NEARMARKVALUE { get; set; }

        [DataMember]
        public string NFREEQTY { get; set; }
    }
}
