/*
 * Data contract for one brokerage row with a code, a name and an int row number that defaults to 0
 * when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBrokerageSharing
    {
        [DataMember]
        public string BROKCODE { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string BROKNAME { get; set; }
    }
}
