/*
 * Data contract for one imported journal row. It holds a double amount, int indicators, product
 * codes and print-charge slots, one DateTime voucher date, two bool flags and string codes and
 * narrations. Three extra strings, CDESCRIPTION, CVOUCHERNO and NINCORRECTVAL, sit beside the
 * row's own fields. Element names are case-sensitive, so icvoucherno here and icVoucherNo in
 * ScReciptImport do not map onto each other.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScJvImport
    {
        [DataMember]
        public string icdrcrindicator { get; set; }

        [DataMember]
        public int inSelected { get; set; }

        [DataMember]
        public double inamount { get; set; }

        /// <summary>
        /// icvoucherno and CVOUCHERNO are separate members; setting one leaves the other untouched.
        /// </summary>
        [DataMember]
        public string icvoucherno { get; set; }

        [DataMember]
        public bool SourceUpdated { get; set; }

        [DataMember]
        public string icstatus { get; set; }

        [DataMember]
        public bool isError { get; set; }

        [DataMember]
        public string icBookTypecode { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icexchange { get; set; }

        [DataMember]
        public string icnarration1 { get; set; }

        [DataMember]
        public string icnarration2 { get; set; }

        [DataMember]
        public string icnarration3 { get; set; }

        [DataMember]
        public string icnarration4 { get; set; }

        [DataMember]
        public string icspecialjv { get; set; }

        /// <summary>
        /// Non-nullable date, so a missing value becomes DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime idvoucherdate { get; set; }

        /// <summary>
        /// Three int slots, inPrintChrg1 to inPrintChrg3, each defaulting to 0 when absent.
        /// </summary>
        [DataMember]
        public int inPrintChrg1 { get; set; }

        [DataMember]
        public int inPrintChrg2 { get; set; }

        [DataMember]
        public int inPrintChrg3 { get; set; }

        [DataMember]
        public int inentryindicator { get; set; }

        [DataMember]
        public int inproductcode { get; set; }

        [DataMember]
        public int insettlement { get; set; }

        [DataMember]
        public int insubproductcode { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CVOUCHERNO { get; set; }

        /// <summary>
        /// Held as a string despite its N prefix.
        /// </summary>
        [DataMember]
        public string NINCORRECTVAL { get; set; }
    }
}
