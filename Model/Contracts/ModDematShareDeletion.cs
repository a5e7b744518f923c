/*
 * Data contract for one share deletion row: row state, delete flag, book type, exchange, DP code
 * and ID, a pool-to-pool flag and quantities.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModDematShareDeletion
    {
        [DataMember]
        public string ROWSTATE { get; set; }

        [DataMember]
        public string CDELETEFLAG { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        /// <summary>
        /// The quantities and settlement are strings, while NTRFVALLAN alone is a long, so only
        /// that member is typed as a number.
        /// </summary>
        [DataMember]
        public string NGIVQTY { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CPOOLTOPOOL { get; set; }

        [DataMember]
        public string NPERMITQTY { get; set; }

        [DataMember]
        public long NTRFVALLAN { get; set; }
    }
}
