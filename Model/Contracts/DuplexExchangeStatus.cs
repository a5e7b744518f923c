/*
 * Summarizes one book type, exchange and settlement with a TotalRecords count, an int that reads 0
 * when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DuplexExchangeStatus
    {
        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public int TotalRecords { get; set; }
    }
}
