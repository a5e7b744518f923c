/*
 * Pairs an occupation code with its description. ReadOnly is a string rather than a bool, so its
 * format is up to the caller.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OccupationDetailsSC
    {
        [DataMember]
        public string COCCUPATIONCODE { get; set; }

        [DataMember]
        public string COCCUPATIONDESC { get; set; }

        [DataMember]
        public string ReadOnly { get; set; }
    }
}
