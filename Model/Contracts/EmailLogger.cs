/*
 * Holds one logged mail entry of eighteen string members. Every date and time, such as DSENDDATE,
 * DREADDATE and CREADTIME, is text, so none is parsed or range-checked here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailLogger
    {
        [DataMember]
        public string CCATEGORY { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CENTRYID { get; set; }

        [DataMember]
        public string CFILENAME { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CREADSTATUS { get; set; }

        [DataMember]
        public string CREADTIME { get; set; }

        [DataMember]
        public string CREPORTCODE { get; set; }

        [DataMember]
        public string CSENDER { get; set; }

        [DataMember]
        public string CSENDSTATUS { get; set; }

        [DataMember]
        public string CVERIFY { get; set; }

        [DataMember]
        public string DMAILERDATE { get; set; }

        [DataMember]
        public string DREADDATE { get; set; }

        [DataMember]
        public string DSENDDATE { get; set; }

        /// <summary>
        /// Text, whereas EmailParameter holds its TransactionDate as a DateTime, so moving a value
        /// between the two needs an explicit conversion.
        /// </summary>
        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        /// <summary>
        /// The three recipient fields are single strings; this type does not decide how several
        /// addresses share one value.
        /// </summary>
        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public string CEMAILBCC { get; set; }

        [DataMember]
        public string CEMAILCC { get; set; }
    }
}
