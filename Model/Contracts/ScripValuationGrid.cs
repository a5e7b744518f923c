/*
 * Data contract for one grid row: string scrip code and name, a non-nullable DateTime, int haircut
 * values and flags, and a string RowState.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripValuationGrid
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        /// <summary>
        /// rowhandle is an int position carried with the row; nothing here ties it to list order.
        /// </summary>
        [DataMember]
        public int rowhandle { get; set; }

        [DataMember]
        public bool ChangedStatus { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public DateTime DVALIDITYDATE { get; set; }

        [DataMember]
        public int NDELRECORD { get; set; }

        [DataMember]
        public int NDPNORMALHAIRCUT { get; set; }

        [DataMember]
        public int NDPSHORTHAIRCUT { get; set; }

        [DataMember]
        public int NHAIRCUT { get; set; }

        /// <summary>
        /// RowState is free text; no set of allowed values is enforced here.
        /// </summary>
        [DataMember]
        public string RowState { get; set; }
    }
}
