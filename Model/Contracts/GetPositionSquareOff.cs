/*
 * Serializable data contract for one row of thirty-one members with no behaviour. Twenty-eight are
 * strings, including the seventeen members whose names end in Date. The other three, MARKET,
 * SOLDAMT and PERCDIFFERENCESOLD, are ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetPositionSquareOff
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string SERIES { get; set; }

        [DataMember]
        public string IGNORECLIENT { get; set; }

        /// <summary>
        /// MARKET is one of only three int members, with SOLDAMT and PERCDIFFERENCESOLD; all three
        /// read as 0 when absent.
        /// </summary>
        [DataMember]
        public int MARKET { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string BUKPLUSBRKG { get; set; }

        /// <summary>
        /// Every member ending in Date is a string, so this type parses and validates no dates and
        /// keeps whatever text the sender supplies.
        /// </summary>
        [DataMember]
        public string BUK1Date { get; set; }

        [DataMember]
        public string NINTERNETSOFTWARE { get; set; }

        [DataMember]
        public int SOLDAMT { get; set; }

        [DataMember]
        public string SYMBOL { get; set; }

        /// <summary>
        /// TOSELLQTY is a string, unlike SOLDAMT, so this type does not require it to be a number.
        /// </summary>
        [DataMember]
        public string TOSELLQTY { get; set; }

        /// <summary>
        /// No Order is set, so the serializer writes members in alphabetical order of their names,
        /// not in declaration order; for example, BUK110TO120Date is written before BUK11TO20Date.
        /// </summary>
        [DataMember]
        public string BUK110TO120Date { get; set; }

        [DataMember]
        public string BUK11TO20Date { get; set; }

        [DataMember]
        public string BUK121TO150Date { get; set; }

        [DataMember]
        public string BUK151TO180Date { get; set; }

        [DataMember]
        public string BUK181TOPLUSDate { get; set; }

        [DataMember]
        public string BUK21TO30Date { get; set; }

        [DataMember]
        public string BUK2Date { get; set; }

        [DataMember]
        public string BUK31TO60Date { get; set; }

        [DataMember]
        public string BUK3Date { get; set; }

        [DataMember]
        public string BUK4Date { get; set; }

        [DataMember]
        public string BUK5Date { get; set; }

        [DataMember]
        public string BUK61TO90Date { get; set; }

        [DataMember]
        public string BUK6Date { get; set; }

        [DataMember]
        public string BUK7Date { get; set; }

        [DataMember]
        public string BUK8TO10Date { get; set; }

        [DataMember]
        public string BUK91TO109Date { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        /// <summary>
        /// An int member, so it holds whole numbers only.
        /// </summary>
        [DataMember]
        public int PERCDIFFERENCESOLD { get; set; }

        [DataMember]
        public string Rowcolor { get; set; }

        [DataMember]
        public string STKCODE { get; set; }
    }
}
