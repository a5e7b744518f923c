/*
 * Data contract pairing an exchange and a symbol with three limit values; the limits are strings,
 * so they must be parsed before they can be compared as numbers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModPositionLimit
    {
        [DataMember]
        public string cExchange { get; set; }

        [DataMember]
        public string cSymbol { get; set; }

        [DataMember]
        public string nClientLimit { get; set; }

        [DataMember]
        public string nScripLimit { get; set; }

        [DataMember]
        public string nTMMemberLimit { get; set; }
    }
}
