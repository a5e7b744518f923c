/*
 * Carries a product code and a flag, both as strings, in a serializable data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DealerProductSC
    {
        [DataMember]
        public string PRODUCTCODE { get; set; }

        [DataMember]
        public string FLAG { get; set; }
    }
}
