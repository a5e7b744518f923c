/*
 * Holds one instrument row with forty members, nearly all of them strings, so most values travel
 * as text and the consumer must parse them. Only EXPIRYDATE, NPHYSICAL, NROWNUMBER and NSelect are
 * typed. The last eight members repeat the names and types of GetExchanges.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetDerivativesMarket
    {
        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string NAGRICOMMODITY { get; set; }

        [DataMember]
        public string NCOMMODITYT2T { get; set; }

        [DataMember]
        public string NRSSFEE { get; set; }

        [DataMember]
        public string INSTRUTYP { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CBLOOMBERGCODE { get; set; }

        [DataMember]
        public string CCASHSEARCHCODE { get; set; }

        [DataMember]
        public string CCLEARINGCODE { get; set; }

        [DataMember]
        public string CCUSIPCODE { get; set; }

        /// <summary>
        /// CEXCHANGETOKEN is a string, so token values keep any leading zeros.
        /// </summary>
        [DataMember]
        public string CEXCHANGETOKEN { get; set; }

        [DataMember]
        public string CREUTERSCODE { get; set; }

        [DataMember]
        public string CSEEDOLCODE { get; set; }

        [DataMember]
        public string CSHORTNAME { get; set; }

        [DataMember]
        public string CUNITOFMEASUREMENT { get; set; }

        [DataMember]
        public string CUNITOFTRADING { get; set; }

        [DataMember]
        public string DEMAT { get; set; }

        /// <summary>
        /// EXPIRYDATE is a non-nullable DateTime, so a row without one carries DateTime.MinValue
        /// rather than null.
        /// </summary>
        [DataMember]
        public DateTime EXPIRYDATE { get; set; }

        [DataMember]
        public string FOPERIOD { get; set; }

        [DataMember]
        public string MULTIPLIER { get; set; }

        [DataMember]
        public string NBASEUNIT { get; set; }

        [DataMember]
        public string NEXCLUDESTT { get; set; }

        [DataMember]
        public string NGENERALDENOMINATOR { get; set; }

        [DataMember]
        public string NGENERALNUMERATOR { get; set; }

        [DataMember]
        public string NOWCOMMODITYGROUP { get; set; }

        /// <summary>
        /// NPHYSICAL is int, while the N-prefixed members around it are strings, so it alone
        /// deserializes as zero when absent.
        /// </summary>
        [DataMember]
        public int NPHYSICAL { get; set; }

        [DataMember]
        public string NPRICEDENOMINATOR { get; set; }

        [DataMember]
        public string NPRICENUMERATOR { get; set; }

        /// <summary>
        /// NROWNUMBER sits mid-list, but DataContractSerializer places unnumbered members in
        /// alphabetical order regardless of where they are declared.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string NTRADEABLELOT { get; set; }

        /// <summary>
        /// NSelect is bool and defaults to false.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        /// <summary>
        /// The eight members from here on share names and types with GetExchanges; the serializer
        /// orders them alphabetically, not as declared.
        /// </summary>
        [DataMember]
        public string CODETYPE { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string EXCHANGES { get; set; }

        [DataMember]
        public string MARKETTYPE { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string SERIES { get; set; }

        [DataMember]
        public string STKCODE { get; set; }

        [DataMember]
        public string SYMBOL { get; set; }
    }
}
