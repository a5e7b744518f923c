/*
 * Describes one exchange master row as a data contract, mixing string codes with double-typed
 * preference and code values and a nullable row number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getExchangeMast
    {
        [DataMember]
        public string iCCMCCCODE { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string WAPOPERATION { get; set; }

        [DataMember]
        public string CODETYPE { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        /// <summary>
        /// The four doubles are non-nullable, so each one reads back as 0 when its element is
        /// absent rather than signalling a missing value.
        /// </summary>
        [DataMember]
        public double NFTAPIEXCHANGECODE { get; set; }

        [DataMember]
        public double NFTEXCHANGECODE { get; set; }

        [DataMember]
        public double NMARGINPREFERENCE { get; set; }

        [DataMember]
        public double NPREFERENCE { get; set; }

        /// <summary>
        /// Being int?, the row number can be absent as null, written as a nil element, instead of
        /// defaulting to 0.
        /// </summary>
        [DataMember]
        public int? NROWNUMBER { get; set; }

        [DataMember]
        public string cfuturesclearingcode { get; set; }

        [DataMember]
        public string cmembershipcode { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
