/*
 * Carries a report code and mail body text, the same two members that ReportDetailsEmailSend also
 * holds.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RptMailBody
    {
        [DataMember]
        public string cReportBody { get; set; }

        [DataMember]
        public string cReportCode { get; set; }
    }
}
