/*
 * Request contract holding a firm number string, start and end dates, an int intIgnoreFirmNumber
 * and an option name. Unset dates deserialize as DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Form10DBVerificationRequestSC
    {
        [DataMember]
        public string strFirmNumber { get; set; }

        [DataMember]
        public DateTime dtEndDate { get; set; }

        [DataMember]
        public DateTime dtStartDate { get; set; }

        [DataMember]
        public int intIgnoreFirmNumber { get; set; }

        [DataMember]
        public string strOptionName { get; set; }
    }
}
