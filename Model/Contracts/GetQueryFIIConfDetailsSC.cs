/*
 * Serializable data contract of nine members, seven strings and two ints (NEXCELCOLUMN and
 * NORDERNUMBER), with no behaviour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetQueryFIIConfDetailsSC
    {
        [DataMember]
        public string CFIELDNAME { get; set; }

        [DataMember]
        public string CFORMATVALUE { get; set; }

        [DataMember]
        public string CHEADERVALUE { get; set; }

        [DataMember]
        public string CPREFIXVALUE { get; set; }

        [DataMember]
        public string CSUFFIXVALUE { get; set; }

        [DataMember]
        public int NEXCELCOLUMN { get; set; }

        /// <summary>
        /// A plain int. Nothing in this type sorts or checks by it, and an absent value reads as 0,
        /// like NEXCELCOLUMN.
        /// </summary>
        [DataMember]
        public int NORDERNUMBER { get; set; }

        [DataMember]
        public string CGROUPFIELDNAME { get; set; }

        [DataMember]
        public string CRETRIVEFIELD { get; set; }
    }
}
