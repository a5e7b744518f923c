/*
 * Flat data contract for one row of charge settings: exchange, book type and product codes, a
 * validity date and row identifiers. All members are plain auto-properties with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExtraLeviesChargesSC
    {
        [DataMember]
        public string Cbooktypecode { get; set; }

        [DataMember]
        public string Cexchange { get; set; }

        /// <summary>
        /// This is not nullable, so a value that is never assigned is serialized as
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime Dtclientextravalidupto { get; set; }

        [DataMember]
        public int Nproductcode { get; set; }

        [DataMember]
        public string Clientextrabrokcode { get; set; }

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
