/*
 * Serializable set of four dates held as text (two pay-in dates and the last two trade dates), so
 * parsing is left to the consumer.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class tblDates
    {
        [DataMember]
        public string CASHPAYINDATE { get; set; }

        [DataMember]
        public string FOPAYINDATE { get; set; }

        [DataMember]
        public string Last2TrdDate { get; set; }

        [DataMember]
        public string LastTrdDate { get; set; }
    }
}
