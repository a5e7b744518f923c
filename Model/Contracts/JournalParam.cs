using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JournalParam
    {
        [DataMember]
        public string bImage { get; set; }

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
        public string Income { get; set; }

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
