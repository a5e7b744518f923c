/*
 * Wraps a single text product code in a serializable data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProductDetails
    {
        [DataMember]
        public string productCode { get; set; }
    }
}
