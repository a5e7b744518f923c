using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSMSDetailReportparam
    {
        [DataMember]
        public string nEntireBranch { get; set; }

        [DataMember]
        public string CountMSgCode { get; set; }

        [DataMember]
        public string nEntireClient { get; set; }

        [DataMember]
        public string nEntireFirm { get; set; }

        [DataMember]
        public string nEntireMsg { get; set; }

        [DataMember]
        public string nEntireregion { get; set; }

        [DataMember]
        public string nEntirezone { get; set; }

        [DataMember]
        public string FromDate { get; set; }

        [DataMember]
        public string ToDate { get; set; }

        [DataMember]
        public string cFirm { get; set; }

        [DataMember]
        public string cMSgCode { get; set; }

        [DataMember]
        public string OptOption { get; set; }

        [DataMember]
        public string cFileName { get; set; }

        [DataMember]
        public string cZone { get; set; }
    }
}
