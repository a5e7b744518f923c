/*
 * Serializable record of seven string auto-properties and one DateTime, DTRANSACTIONDATE.
 * NSETTLEMENT is text, and the date is non-nullable, so it is DateTime.MinValue when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modTransactionSummary
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CSETTACCT { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public DateTime DTRANSACTIONDATE { get; set; }
    }
}
