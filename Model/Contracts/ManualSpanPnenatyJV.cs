/*
 * Holds one client row for a message send as a data contract: a selection bool, exchange, client
 * code and name, mobile, message text, status and a send flag.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ManualSpanPnenatyJV
    {
        [DataMember]
        public bool Nselect { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public string SMSMessage { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        /// <summary>
        /// SendSMS is a string while Nselect is a bool, and nothing here keeps the two in step.
        /// </summary>
        [DataMember]
        public string SendSMS { get; set; }
    }
}
