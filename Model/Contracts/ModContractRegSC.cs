/*
 * Data contract for one contract row: a rejection reason, an acknowledgement date, two integer
 * flags, and quantity, rate, value and brokerage amounts.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModContractRegSC
    {
        [DataMember]
        public string CREASONFORREJECTION { get; set; }

        /// <summary>
        /// The acknowledgement date is a string, not a DateTime, so any text, including an empty
        /// one, is carried as is.
        /// </summary>
        [DataMember]
        public string DACKNOWLEDGEMENTDATE { get; set; }

        [DataMember]
        public int NCANCELLED { get; set; }

        [DataMember]
        public int NCONTRACTACKNOWLEDGE { get; set; }

        /// <summary>
        /// Amounts use decimal, so the values are kept as exact base-ten figures.
        /// </summary>
        [DataMember]
        public decimal NMARKET { get; set; }

        [DataMember]
        public decimal NMARKETVALUE { get; set; }

        [DataMember]
        public decimal NNETBROK { get; set; }

        [DataMember]
        public decimal NNETRATE { get; set; }

        [DataMember]
        public decimal NNETVALUE { get; set; }

        [DataMember]
        public decimal NQUANTITY { get; set; }

        [DataMember]
        public decimal NTOTBROK { get; set; }
    }
}
