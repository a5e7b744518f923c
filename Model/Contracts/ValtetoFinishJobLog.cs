/*
 * Carries one job log row as auto-properties with no logic. StartDate is a DateTime, while
 * EndDate, EndTime and StartTime are strings. Only the start date is therefore parsed on
 * deserialization; the other three pass through as text in whatever format the sender used.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ValtetoFinishJobLog
    {
        [DataMember]
        public string OptionNamenew { get; set; }

        /// <summary>
        /// When the element is absent, StartDate is DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string EndTime { get; set; }

        [DataMember]
        public string ExchangeCode { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string JobName { get; set; }

        [DataMember]
        public string Remarks { get; set; }

        [DataMember]
        public string StartTime { get; set; }
    }
}
