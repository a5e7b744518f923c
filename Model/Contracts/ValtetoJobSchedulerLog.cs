/*
 * Carries one scheduler log row as eight strings. The interval and all four dates are text too, so
 * no parsing or format check happens here and the sender fixes their format.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ValtetoJobSchedulerLog
    {
        [DataMember]
        public string JobName { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string JobInterval { get; set; }

        [DataMember]
        public string JobStartDate { get; set; }

        [DataMember]
        public string JobEndDate { get; set; }

        [DataMember]
        public string LastRunDate { get; set; }

        [DataMember]
        public string NextRunDate { get; set; }
    }
}
