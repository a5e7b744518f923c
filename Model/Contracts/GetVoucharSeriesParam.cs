/*
 * Carries string inputs prefixed IC and two ints prefixed IN. IDSERIESDATE holds a date as text,
 * so nothing here parses or validates it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetVoucharSeriesParam
    {
        [DataMember]
        public string IDSERIESDATE { get; set; }

        [DataMember]
        public string ICBANKCODE { get; set; }

        [DataMember]
        public string ICEXCHANGECODE { get; set; }

        [DataMember]
        public string ICFINANCIALYEAR { get; set; }

        [DataMember]
        public string ICFIRMNUMBER { get; set; }

        [DataMember]
        public string ICSERIESBRANCH { get; set; }

        [DataMember]
        public string ICSERIESDESCRIPTION { get; set; }

        [DataMember]
        public string ICSERIESMONTH { get; set; }

        [DataMember]
        public string ICSERIESTAG { get; set; }

        [DataMember]
        public string ICSERIESTYPE { get; set; }

        [DataMember]
        public string ICSERIRSCODE { get; set; }

        /// <summary>
        /// ICUSERACTION is free text; this class defines no allowed values for it.
        /// </summary>
        [DataMember]
        public string ICUSERACTION { get; set; }

        /// <summary>
        /// Both ints default to 0 when omitted, so an absent value cannot be told apart from a real
        /// zero.
        /// </summary>
        [DataMember]
        public int INLASTSERIESNUMBER { get; set; }

        [DataMember]
        public int INSERIESCORRELATE { get; set; }
    }
}
