/*
 * Pairs an ACCTNAME string with a double total NTOTEXP that reads as 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBranchwiseExpense
    {
        [DataMember]
        public string ACCTNAME { get; set; }

        [DataMember]
        public double NTOTEXP { get; set; }
    }
}
