/*
 * Holds eight string members that GetDerivativesMarket also declares with the same names and
 * types, so each member uses the same element name in both serialized forms.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetExchanges
    {
        [DataMember]
        public string EXCHANGES { get; set; }

        [DataMember]
        public string MARKETTYPE { get; set; }

        [DataMember]
        public string SERIES { get; set; }

        [DataMember]
        public string STKCODE { get; set; }

        [DataMember]
        public string SYMBOL { get; set; }

        [DataMember]
        public string CODETYPE { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string OPERATION { get; set; }
    }
}
