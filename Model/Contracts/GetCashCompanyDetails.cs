/*
 * Data contract pairing current EXCHANGE, SERIES, STKCODE and SYMBOL values with OLD-prefixed
 * counterparts; the pairs are independent strings, and nothing here compares them or copies
 * between them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashCompanyDetails
    {
        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string SERIES { get; set; }

        [DataMember]
        public string STKCODE { get; set; }

        [DataMember]
        public string SYMBOL { get; set; }

        [DataMember]
        public string OLDSERIES { get; set; }

        [DataMember]
        public string OLDSTKCODE { get; set; }

        [DataMember]
        public string OLDSYMBOL { get; set; }
    }
}
