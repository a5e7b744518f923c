/*
 * Slim city-and-state pair whose Ccity and Cstate members match those of getCityStateLookupSC by
 * name and type.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCityStateLookupSCLocal
    {
        [DataMember]
        public string Ccity { get; set; }

        [DataMember]
        public string Cstate { get; set; }
    }
}
