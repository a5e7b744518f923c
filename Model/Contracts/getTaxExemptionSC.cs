/*
 * Pairs a tax code with its description, two serializable strings left null if unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getTaxExemptionSC
    {
        [DataMember]
        public string CTaxCode { get; set; }

        [DataMember]
        public string CTaxDescription { get; set; }
    }
}
