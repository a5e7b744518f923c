/*
 * Holds one row of turnover, payment and receipt figures plus an error text as a data contract,
 * with each property serialized under its own name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetAMLProfileCode
    {
        [DataMember]
        public int AMLCode { get; set; }

        [DataMember]
        public int DailyDeliTurn { get; set; }

        [DataMember]
        public int DailyJobTurn { get; set; }

        /// <summary>
        /// Payment and receipt amounts are doubles while the turnover members are ints, so only the
        /// double members can carry fractional values.
        /// </summary>
        [DataMember]
        public double DailyPayments { get; set; }

        [DataMember]
        public double DailyReceipts { get; set; }

        [DataMember]
        public int DeliTotTurn { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public int TillDateTotTurn { get; set; }

        [DataMember]
        public int TotalDeliTurn { get; set; }

        [DataMember]
        public int TotalJobTurn { get; set; }

        [DataMember]
        public double TotalPayments { get; set; }

        [DataMember]
        public double TotalReceipts { get; set; }

        [DataMember]
        public string icuact { get; set; }

        /// <summary>
        /// Text carried alongside the figures in the same object; it is null when the data omits
        /// it.
        /// </summary>
        [DataMember]
        public string mError { get; set; }
    }
}
