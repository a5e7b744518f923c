/*
 * Holds four string members, Date and FinAmt among them, so callers convert those to other types
 * themselves.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortMarginClientSC
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string Date { get; set; }

        [DataMember]
        public string FinAmt { get; set; }

        [DataMember]
        public string SchemeType { get; set; }
    }
}
