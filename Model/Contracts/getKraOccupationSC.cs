/*
 * Data contract pairing an occupation code with its description, both serialized as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraOccupationSC
    {
        [DataMember]
        public string Coccupationcode { get; set; }

        [DataMember]
        public string Coccupationdesc { get; set; }
    }
}
