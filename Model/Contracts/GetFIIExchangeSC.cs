/*
 * Holds five strings: CCODE plus two prefix members, CPREFIXVALUE and CPREFIXVALUE1, and two
 * suffix members, CSUFFIXVALUE and CSUFFIXVALUE1, all null when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetFIIExchangeSC
    {
        [DataMember]
        public string CCODE { get; set; }

        [DataMember]
        public string CPREFIXVALUE { get; set; }

        [DataMember]
        public string CPREFIXVALUE1 { get; set; }

        [DataMember]
        public string CSUFFIXVALUE { get; set; }

        [DataMember]
        public string CSUFFIXVALUE1 { get; set; }
    }
}
