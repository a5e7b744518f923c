using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MailClientParameter
    {
        [DataMember]
        public int FinancialYear { get; set; }

        [DataMember]
        public string FirmName { get; set; }

        [DataMember]
        public string UserAction { get; set; }

        [DataMember]
        public JobType jobType { get; set; }

        [DataMember]
        public object[] JobName { get; set; }

        [DataMember]
        public string JobStartTime { get; set; }

        [DataMember]
        public string MailURL { get; set; }

        [DataMember]
        public string TempUrl { get; set; }

        [DataMember]
        public DateTime TransReportDate { get; set; }
    }
}
