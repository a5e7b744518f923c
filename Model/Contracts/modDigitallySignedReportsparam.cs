/*
 * Serializable report parameters: nine dates, five book, exchange and output format strings, and
 * four int selectors. Every member is a plain auto-property, so values are stored as given,
 * without the SetValue routing used by the ModelBase-derived parameter classes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDigitallySignedReportsparam
    {
        /// <summary>
        /// All nine dates are non-nullable and default to DateTime.MinValue, so a caller must set
        /// each one it relies on.
        /// </summary>
        [DataMember]
        public DateTime FundDt { get; set; }

        [DataMember]
        public DateTime Marketratedt { get; set; }

        [DataMember]
        public DateTime PrvsDt { get; set; }

        [DataMember]
        public DateTime SqOffDt { get; set; }

        [DataMember]
        public DateTime VarDt { get; set; }

        /// <summary>
        /// These two dates sit together as a start and an end, but nothing here checks their order.
        /// </summary>
        [DataMember]
        public DateTime tBenToPoolDate { get; set; }

        [DataMember]
        public DateTime tBenToPoolendDate { get; set; }

        [DataMember]
        public DateTime tminusTrasdate { get; set; }

        [DataMember]
        public DateTime tplusreceiptdate { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string ComnExchtype { get; set; }

        [DataMember]
        public string Exchtype { get; set; }

        [DataMember]
        public string MergeBookType { get; set; }

        [DataMember]
        public string cOutputFormat { get; set; }

        [DataMember]
        public int ComnEntireExch { get; set; }

        [DataMember]
        public int EntireExch { get; set; }

        [DataMember]
        public int EntrSegmnt { get; set; }

        [DataMember]
        public int tnCliforshortstockdays { get; set; }
    }
}
