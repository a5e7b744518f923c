/*
 * Carries ACTIVE, CCONTRACTBROKERAGE and PARENT as three strings in one data contract, so none is
 * typed as a flag.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClDetails
    {
        [DataMember]
        public string ACTIVE { get; set; }

        [DataMember]
        public string CCONTRACTBROKERAGE { get; set; }

        [DataMember]
        public string PARENT { get; set; }
    }
}
