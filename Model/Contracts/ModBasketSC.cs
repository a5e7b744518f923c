/*
 * Carries the client code and name with CBOOKTYPE, CEXCHCODE and NSETTLEMENT as five strings in a
 * data contract. NSETTLEMENT is text despite its N prefix.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBasketSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }
    }
}
