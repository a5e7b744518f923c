/*
 * Data contract for a carry-forward brokerage row: book-type, exchange and product strings, a
 * validity date and three int members including Rowid.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CarryForwardBrokSC
    {
        [DataMember]
        public string Cbooktypecode { get; set; }

        [DataMember]
        public string Cexchange { get; set; }

        /// <summary>
        /// Dtbadlavalidupto is a non-nullable DateTime, so an unset date reads as
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime Dtbadlavalidupto { get; set; }

        [DataMember]
        public int NProductcode { get; set; }

        [DataMember]
        public string Cbadlabrokcode { get; set; }

        [DataMember]
        public string Cbooktype { get; set; }

        [DataMember]
        public string Cproddesc { get; set; }

        [DataMember]
        public int NBroktransno { get; set; }

        [DataMember]
        public int Rowid { get; set; }
    }
}
