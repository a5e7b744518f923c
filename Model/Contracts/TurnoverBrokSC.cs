/*
 * Serializable row that links an exchange, book type and product code to a turnover brokerage code
 * with a valid-up-to date. It also carries descriptions and two integer identifiers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TurnoverBrokSC
    {
        /// <summary>
        /// Non-nullable DateTime, so when unset it reads as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime Dtturnvalidupto { get; set; }

        [DataMember]
        public string Cexchange { get; set; }

        [DataMember]
        public string Cbooktypecode { get; set; }

        [DataMember]
        public int NProductcode { get; set; }

        [DataMember]
        public string Cturnbrokcode { get; set; }

        [DataMember]
        public string Cbooktype { get; set; }

        [DataMember]
        public string Cproddesc { get; set; }

        /// <summary>
        /// NBroktransno and Rowid are ints and default to 0 when unset.
        /// </summary>
        [DataMember]
        public int NBroktransno { get; set; }

        [DataMember]
        public int Rowid { get; set; }
    }
}
