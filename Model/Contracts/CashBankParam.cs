/*
 * Data contract of ic-prefixed strings, an icAutoVoucher bool, and attachment data split into
 * bImage bytes and bPdf text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashBankParam
    {
        /// <summary>
        /// bImage serializes as base64 text while bPdf is already a string, so the two attachments
        /// travel in different forms.
        /// </summary>
        [DataMember]
        public byte[] bImage { get; set; }

        [DataMember]
        public string bPdf { get; set; }

        [DataMember]
        public string iccashbankvouchernumber { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public bool icAutoVoucher { get; set; }

        [DataMember]
        public string iccashbankdetail { get; set; }

        [DataMember]
        public string iccashbankmain { get; set; }

        [DataMember]
        public string iccheckermaker { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }
    }
}
