using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable exchange book row: group and status, sub-broker codes, exchange, settlement
    /// number, account, several dates, a voucher number and counter, a series code and four
    /// narration lines.
    /// </summary>
    [DataContract]
    public class tblExchBookDtl
    {
        [DataMember]
        public string CGROUPCODE { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CSUBBROKCODE2 { get; set; }

        [DataMember]
        public string CSUBBROKCODE3 { get; set; }

        [DataMember]
        public string CSUBBROKCODE4 { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        /// <summary>
        /// NSETTLEMENT is a double, so a settlement number that arrives as text must be parsed
        /// before it fits here.
        /// </summary>
        [DataMember]
        public double NSETTLEMENT { get; set; }

        [DataMember]
        public string AccountCode { get; set; }

        /// <summary>
        /// DTRANDATE, DENDDATE and DJVDATE are DateTime and default to DateTime.MinValue, while
        /// DOPENINGDATE is a string, so the two kinds need different handling.
        /// </summary>
        [DataMember]
        public DateTime DTRANDATE { get; set; }

        [DataMember]
        public string CGROUPNAME { get; set; }

        [DataMember]
        public string DEFAULTSERIESCODE { get; set; }

        [DataMember]
        public DateTime DENDDATE { get; set; }

        [DataMember]
        public DateTime DJVDATE { get; set; }

        [DataMember]
        public string JVNUMBER { get; set; }

        [DataMember]
        public int NCOUNTER { get; set; }

        [DataMember]
        public string Narration1 { get; set; }

        [DataMember]
        public string Narration2 { get; set; }

        [DataMember]
        public string Narration3 { get; set; }

        [DataMember]
        public string Narration4 { get; set; }

        [DataMember]
        public string SERIESCODE { get; set; }

        [DataMember]
        public string DOPENINGDATE { get; set; }

        [DataMember]
        public string NarrationCode { get; set; }
    }
}
