/*
 * Holds one detail row. It shares eight members and their types with GetClientScripDetails, adds
 * BROKCODE, SCRIPCODE, SCRIPNAME, CONTBROK and ROWID strings, and has no ENDRS or STARTS.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetConsolidatedScripBrkDetails
    {
        [DataMember]
        public int BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string CONTBROK { get; set; }

        [DataMember]
        public int DBROKRATE { get; set; }

        [DataMember]
        public string DBROKRS { get; set; }

        [DataMember]
        public int OPENPOS { get; set; }

        [DataMember]
        public string OPPOSRS { get; set; }

        [DataMember]
        public string VSQAURERS { get; set; }

        [DataMember]
        public int VSQUARE { get; set; }

        [DataMember]
        public string BROKCODE { get; set; }

        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }

        /// <summary>
        /// ROWID is a plain string, so it round-trips as whatever text the source supplied.
        /// </summary>
        [DataMember]
        public string ROWID { get; set; }
    }
}
