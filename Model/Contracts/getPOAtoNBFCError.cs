/*
 * Data contract for an error row: client code and name, an error description, depository, DP code
 * and prefix strings, and three numbering fields.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getPOAtoNBFCError
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CERRORDESC { get; set; }

        [DataMember]
        public string CDEPOSITORY { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CPREFIX { get; set; }

        /// <summary>
        /// NMAXLINE, NORGSTARTNO and NSTARTNO are strings, so "10" sorts before "9" unless they are
        /// first parsed as numbers.
        /// </summary>
        [DataMember]
        public string NMAXLINE { get; set; }

        [DataMember]
        public string NORGSTARTNO { get; set; }

        [DataMember]
        public string NSTARTNO { get; set; }
    }
}
