/*
 * Carries one row of client text fields plus a GridExpand bool. SendSMS is a string rather than a
 * bool, so the values it holds are agreed between writer and reader.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortageDeliveryGrid
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public bool GridExpand { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public string SMSMsg { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string SendSMS { get; set; }
    }
}
