/*
 * Describes one serializable bill entry for a client. It holds client and family codes, exchange
 * and book type, bill number and date, settlement and product numbers, and a mobile number with
 * SMS text and a send flag. BILLNUMBER is a string, while NSETTLEMENT and NPRODUCTCODE are ints
 * that default to 0. StockExchange is a bool kept separate from the string CEXCHCODE.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BillSummaryMod
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string BILLNUMBER { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public int NSETTLEMENT { get; set; }

        [DataMember]
        public DateTime BILLDATE { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string CFAMILYCODE { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public bool StockExchange { get; set; }
    }
}
