/*
 * Holds a string Country and an int NROWNUMBER, which reads zero when the payload omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetInvestorGroupMaster
    {
        [DataMember]
        public string Country { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }
    }
}
