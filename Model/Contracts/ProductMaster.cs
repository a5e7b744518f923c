/*
 * Holds a product both as NPRODUCTCODE with CPRODUCTDESCRIPTION and as ProductCode with
 * ProductDescription; the pairs are separate members, and the code is an int in one pair and text
 * in the other.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProductMaster
    {
        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CPRODTYPE { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public string ProductDescription { get; set; }
    }
}
