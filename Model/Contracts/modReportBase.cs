/*
 * Serializable record of two string members, a bool and an int, all auto-properties. When unset,
 * NSelect is false and nAngleselection is 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modReportBase
    {
        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string CPRODUCTFILTER { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public int nAngleselection { get; set; }
    }
}
