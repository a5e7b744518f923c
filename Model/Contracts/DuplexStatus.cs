/*
 * Reports text status for one client across general, email and SMS fields, alongside a file name
 * and location. All nine members are strings, including VarDate, so nothing is parsed here. The
 * lowercase status serializes under exactly that name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DuplexStatus
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string status { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string EmailStatus { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string SMSstatus { get; set; }

        [DataMember]
        public string VarDate { get; set; }

        [DataMember]
        public string FileLocation { get; set; }

        [DataMember]
        public string aiid { get; set; }
    }
}
