/*
 * A single update row holding a user-action code, exchange and firm codes, four identifier
 * strings, a dated value and a financial year.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NAVRateUpdateSC
    {
        [DataMember]
        public string CUSERACTION { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CSERIES { get; set; }

        [DataMember]
        public string CSTKCODE { get; set; }

        [DataMember]
        public string CSYMBOL { get; set; }

        /// <summary>
        /// DNAVDATE stays at DateTime.MinValue when unset. NFINANCIALYEAR is text, not a number.
        /// </summary>
        [DataMember]
        public DateTime DNAVDATE { get; set; }

        [DataMember]
        public string NFINANCIALYEAR { get; set; }

        /// <summary>
        /// A double, so it reads as 0 when absent.
        /// </summary>
        [DataMember]
        public double NNAVVALUE { get; set; }
    }
}
