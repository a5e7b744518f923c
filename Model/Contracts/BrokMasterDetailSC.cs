/*
 * Data contract of four strings and one int, Nprodcode, all serialized under their property names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BrokMasterDetailSC
    {
        [DataMember]
        public string Cbooktype { get; set; }

        [DataMember]
        public string Cbooktypecode { get; set; }

        [DataMember]
        public string Cexchange { get; set; }

        [DataMember]
        public string Cproddesc { get; set; }

        /// <summary>
        /// Nprodcode is a non-nullable int, so a payload that omits it deserializes as 0.
        /// </summary>
        [DataMember]
        public int Nprodcode { get; set; }
    }
}
