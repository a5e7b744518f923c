/*
 * Carries a client name and code with an NSelect flag across a WCF data contract; NSelect defaults
 * to false when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class dpChargesOffSet
    {
        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}
