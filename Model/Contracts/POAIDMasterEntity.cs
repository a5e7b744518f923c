/*
 * Carries one row as a data contract of two ints and five strings, all of them serialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAIDMasterEntity
    {
        /// <summary>
        /// A plain int, so a missing value reads as 0 rather than null.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string DPID { get; set; }

        [DataMember]
        public int transid { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string oresult { get; set; }
    }
}
