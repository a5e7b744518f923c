/*
 * Data contract for one exchange entry of a dealer: EXCHANGE, ACTIVATION, CASHCODE,
 * EXCHANGEUSERID, FOCODE and NORMALTERMINAL, all strings that stay null until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DealerExchangeSC
    {
        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string ACTIVATION { get; set; }

        [DataMember]
        public string CASHCODE { get; set; }

        [DataMember]
        public string EXCHANGEUSERID { get; set; }

        [DataMember]
        public string FOCODE { get; set; }

        [DataMember]
        public string NORMALTERMINAL { get; set; }
    }
}
