/*
 * Holds series data as strings: code, type, month, description, exchange, bank and branch codes,
 * tag, NCORRELATE and the last series number. SERIESDATE alone is a nullable DateTime, so a
 * missing date stays null instead of DateTime.MinValue. LASTSERIESNO is text, so it must be parsed
 * before any arithmetic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSeriesmaster
    {
        [DataMember]
        public string SERIESCODE { get; set; }

        [DataMember]
        public DateTime? SERIESDATE { get; set; }

        [DataMember]
        public string SERIESTYPE { get; set; }

        [DataMember]
        public string LASTSERIESNO { get; set; }

        [DataMember]
        public string NCORRELATE { get; set; }

        [DataMember]
        public string SERIESMONTH { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public string SERIESTAG { get; set; }

        [DataMember]
        public string BANKCODE { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string SERIESDESC { get; set; }
    }
}
