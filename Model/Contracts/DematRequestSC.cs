/*
 * Carries one demat request row: token number, client and scrip codes, scrip name, current and new
 * status, a remark, a request date and a quantity.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DematRequestSC
    {
        [DataMember]
        public int NTOKENNUMBER { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CNEWSTATUS { get; set; }

        [DataMember]
        public string CREMARK { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        /// <summary>
        /// Text, not DateTime, so its format is whatever the sender writes and nothing here parses
        /// it.
        /// </summary>
        [DataMember]
        public string DREQUESTDATE { get; set; }

        /// <summary>
        /// A double, so fractional quantities are allowed.
        /// </summary>
        [DataMember]
        public double NQUANTITYTGIVEN { get; set; }
    }
}
