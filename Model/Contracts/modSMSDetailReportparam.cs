using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSMSDetailReportparam
    {
        [DataMember]
        public int nEntireBranch { get; set; }

        [DataMember]
        public string CountMSgCode { get; set; }

        [DataMember]
        public int nEntireClient { get; set; }

        [DataMember]
        public int nEntireFirm { get; set; }

        [DataMember]
        public int nEntireMsg { get; set; }

        [DataMember]
        public int nEntireregion { get; set; }

        [DataMember]
        public int nEntirezone { get; set; }

        [DataMember]
        public DateTime FromDate { get; set; }

        [DataMember]
        public DateTime ToDate { get; set; }

        [DataMember]
        public string cFirm { get; set; }

        [DataMember]
        public string cMSgCode { get; set; }

        [DataMember]
        public int OptOption { get; set; }

        [DataMember]
        public string cFileName { get; set; }

        [DataMember]
        public string cZone { get; set; }
    }
}
