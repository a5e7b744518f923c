/*
 * Data contract for one book type of an exchange, with its short code and cbookequalbrokerage as
 * strings and nBookexist as an int that defaults to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CompanyBookTypSC
    {
        [DataMember]
        public string cBrokbooktype { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public string cBrokshortbooktypecode { get; set; }

        [DataMember]
        public string cbookequalbrokerage { get; set; }

        [DataMember]
        public int nBookexist { get; set; }
    }
}
