/*
 * Holds nine string fields; even dBackDate, dPdtDate and nComp are strings, so no date or number
 * parsing happens here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ServiceType
    {
        [DataMember]
        public string dBackDate { get; set; }

        [DataMember]
        public string dPdtDate { get; set; }

        /// <summary>
        /// Each member is null until set, and the type adds no defaults.
        /// </summary>
        [DataMember]
        public string gstrWhere { get; set; }

        [DataMember]
        public string lcBookType { get; set; }

        [DataMember]
        public string lcBranch { get; set; }

        [DataMember]
        public string lcExchg { get; set; }

        [DataMember]
        public string lcGroup { get; set; }

        [DataMember]
        public string lcPrdCat { get; set; }

        [DataMember]
        public string nComp { get; set; }
    }
}
