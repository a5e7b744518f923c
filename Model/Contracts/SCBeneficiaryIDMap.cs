/*
 * Data contract carrying one string, DPCode, serialized under that property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCBeneficiaryIDMap
    {
        [DataMember]
        public string DPCode { get; set; }
    }
}
