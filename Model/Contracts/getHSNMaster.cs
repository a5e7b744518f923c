/*
 * Data contract with HSN and SAC code members and four percentage members, all held as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getHSNMaster
    {
        /// <summary>
        /// Percentages arrive as text, so values like "9" and "9.00" differ as strings and must be
        /// parsed before any arithmetic; the class does no conversion.
        /// </summary>
        [DataMember]
        public string NCGSTPERCENT { get; set; }

        [DataMember]
        public string NHSNCODE { get; set; }

        [DataMember]
        public string NIGSTPERCENT { get; set; }

        [DataMember]
        public string NSACCODE { get; set; }

        [DataMember]
        public string NSGSTPERCENT { get; set; }

        [DataMember]
        public string NUGSTPERCENT { get; set; }
    }
}
