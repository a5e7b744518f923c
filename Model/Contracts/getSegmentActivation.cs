/*
 * Carries a single string Flag, and nothing here limits which values it may hold.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSegmentActivation
    {
        [DataMember]
        public string Flag { get; set; }
    }
}
