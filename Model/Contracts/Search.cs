/*
 * Data contract of nineteen members, every one a string, including amounts, dates and the NSelect
 * flag. Nothing is parsed or validated, so callers convert values such as CrAmount or VoucherDate
 * themselves.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Search
    {
        [DataMember]
        public string AccountCode { get; set; }

        [DataMember]
        public string Groupcode { get; set; }

        [DataMember]
        public string AccountName { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string Ccode { get; set; }

        [DataMember]
        public string AcCode { get; set; }

        [DataMember]
        public string AcName { get; set; }

        /// <summary>
        /// CrAmount and DrAmount are strings, so summing them needs parsing first.
        /// </summary>
        [DataMember]
        public string CrAmount { get; set; }

        [DataMember]
        public string DrAmount { get; set; }

        [DataMember]
        public string DrCr { get; set; }

        [DataMember]
        public string InvDt { get; set; }

        [DataMember]
        public string InvNo { get; set; }

        /// <summary>
        /// NSelect is a string here, while Scriplist, SMSSEND and SearchCompany hold it as bool.
        /// </summary>
        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string Narrat2 { get; set; }

        [DataMember]
        public string Narrat3 { get; set; }

        [DataMember]
        public string Narrat4 { get; set; }

        [DataMember]
        public string Narration { get; set; }

        [DataMember]
        public string VoucherDate { get; set; }

        [DataMember]
        public string VoucherNumber { get; set; }
    }
}
