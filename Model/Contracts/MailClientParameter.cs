using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MailClientParameter
    {
        [DataMember]
        public string FinancialYear { get; set; }

        [DataMember]
        public string FirmName { get; set; }

        [DataMember]
        public string UserAction { get; set; }

        [DataMember]
        public string jobType { get; set; }

        [DataMember]
        public string JobName { get; set; }

        [DataMember]
        public string JobStartTime { get; set; }

        [DataMember]
        public string MailURL { get; set; }

        [DataMember]
        public string TempUrl { get; set; }

        [DataMember]
        public string TransReportDate { get; set; }
    }
}
