/*
 * Row contract holding an account name and code, four narration strings, bank, branch and cheque
 * text, and an integer amount. It only carries values.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FillGrid
    {
        [DataMember]
        public string AcName { get; set; }

        [DataMember]
        public string AcCode { get; set; }

        [DataMember]
        public string Narrat2 { get; set; }

        [DataMember]
        public string Narrat3 { get; set; }

        [DataMember]
        public string Narrat4 { get; set; }

        [DataMember]
        public string Narration { get; set; }

        [DataMember]
        public string Account { get; set; }

        /// <summary>
        /// Amount is an int, so it cannot hold a fractional value; any fraction has to be dropped
        /// or scaled by the caller before assignment.
        /// </summary>
        [DataMember]
        public int Amount { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string Bankcode { get; set; }

        [DataMember]
        public string Branch { get; set; }

        [DataMember]
        public string Cheque { get; set; }

        [DataMember]
        public string Temp { get; set; }
    }
}
