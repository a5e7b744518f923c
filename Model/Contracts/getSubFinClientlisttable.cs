/*
 * Holds one voucher line: voucher, client code, name and PAN, book type, cheque, description,
 * exchange, term code, transaction and select types, final Dr/Cr, settlement and two dates. Dates
 * and settlement travel as strings, so no date parsing happens during deserialization.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSubFinClientlisttable
    {
        [DataMember]
        public string CVOUCHER { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        /// <summary>
        /// NCAMOUNT and NDAMOUNT are ints, so they hold only whole amounts within int range, up to
        /// 2,147,483,647, and a fractional amount has no representation here.
        /// </summary>
        [DataMember]
        public int NCAMOUNT { get; set; }

        [DataMember]
        public int NDAMOUNT { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CCHEQUE { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CFINALDRCR { get; set; }

        [DataMember]
        public string CPANNO { get; set; }

        [DataMember]
        public string CSELECTTYPE { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public string CTRANSACTIONTYPE { get; set; }

        [DataMember]
        public string DENTRYDATE { get; set; }

        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }
    }
}
