/*
 * Serializable parameter set holding firm, voucher, action, financial-year and entry strings, a
 * CHSNSACCODE string, an int Income and an option type, plus bImage as bytes and bPdf as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JournalParam
    {
        /// <summary>
        /// In XML output, the data contract serializer writes a byte array as base64 text.
        /// </summary>
        [DataMember]
        public byte[] bImage { get; set; }

        /// <summary>
        /// bPdf is a string, not bytes, so any binary content must already be encoded as text.
        /// </summary>
        [DataMember]
        public string bPdf { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icjournalvoucher { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string CHSNSACCODE { get; set; }

        [DataMember]
        public int Income { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string icEntryPassed { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icjournaldetail { get; set; }

        [DataMember]
        public string icjournalmain { get; set; }
    }
}
