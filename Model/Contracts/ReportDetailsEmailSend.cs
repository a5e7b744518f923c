using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReportDetailsEmailSend
    {
        [DataMember]
        public string cReportBody { get; set; }

        [DataMember]
        public string cReportCode { get; set; }

        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string urowhandle { get; set; }
    }
}
