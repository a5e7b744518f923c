/*
 * Data contract for a trade row: symbol, series, CBUYSELL, customer and record-type strings, int
 * state, contract and settlement numbers, and quantities and values held as double.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getOTRExchangeSC
    {
        /// <summary>
        /// Quantities and values are doubles, so totals built from them can carry rounding error;
        /// for example, 0.1 + 0.2 gives 0.30000000000000004.
        /// </summary>
        [DataMember]
        public double NOURQUANTITY { get; set; }

        [DataMember]
        public double NEXCHVALUE { get; set; }

        [DataMember]
        public int NSTATE { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CSERIES { get; set; }

        [DataMember]
        public string CSYMBOL { get; set; }

        [DataMember]
        public double NMINUSVALUE { get; set; }

        [DataMember]
        public int NCONTRACT { get; set; }

        [DataMember]
        public string CRECTYPE { get; set; }

        [DataMember]
        public int NSETTLE { get; set; }

        [DataMember]
        public string CCUSTCODE { get; set; }

        [DataMember]
        public string CST { get; set; }

        /// <summary>
        /// NQUANTITY and NOURQUANTITY are separate members, and the class keeps no relation between
        /// them.
        /// </summary>
        [DataMember]
        public double NQUANTITY { get; set; }
    }
}
