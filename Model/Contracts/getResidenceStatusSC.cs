/*
 * Pairs a residence-status code with its description, both serializable strings defaulting to
 * null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getResidenceStatusSC
    {
        [DataMember]
        public string Cresdstatuscode { get; set; }

        [DataMember]
        public string Cresdstatusdesc { get; set; }
    }
}
