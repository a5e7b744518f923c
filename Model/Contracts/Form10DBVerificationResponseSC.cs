/*
 * Response row of five strings (cMobile, cSmsMessage, cClientCode, cClientName, cSendSms).
 * cSendSms is text rather than bool, so its values are not type-checked.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Form10DBVerificationResponseSC
    {
        [DataMember]
        public string cMobile { get; set; }

        [DataMember]
        public string cSmsMessage { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string cClientName { get; set; }

        [DataMember]
        public string cSendSms { get; set; }
    }
}
