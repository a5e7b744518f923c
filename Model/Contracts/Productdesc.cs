/*
 * Holds an integer product code alongside two text members, one named as a product filter string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Productdesc
    {
        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string nproduct { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }
    }
}
