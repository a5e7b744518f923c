/*
 * Carries account code and name, book type, exchange code, NVallan and STerminal for one brokerage
 * row; all six members are strings, so any numeric value arrives unparsed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientBrokerage
    {
        [DataMember]
        public string AccountCode { get; set; }

        [DataMember]
        public string AccountName { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string ExchCode { get; set; }

        [DataMember]
        public string NVallan { get; set; }

        [DataMember]
        public string STerminal { get; set; }
    }
}
