/*
 * Holds a product name, integer code and flag; the code reads as 0 when missing from a message.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProductMasterDetailSC
    {
        [DataMember]
        public string Productname { get; set; }

        [DataMember]
        public int Productcode { get; set; }

        [DataMember]
        public string Cprodflag { get; set; }
    }
}
