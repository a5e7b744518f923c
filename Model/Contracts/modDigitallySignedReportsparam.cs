using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDigitallySignedReportsparam
    {
        [DataMember]
        public string FundDt { get; set; }

        [DataMember]
        public string Marketratedt { get; set; }

        [DataMember]
        public string PrvsDt { get; set; }

        [DataMember]
        public string SqOffDt { get; set; }

        [DataMember]
        public string VarDt { get; set; }

        [DataMember]
        public string tBenToPoolDate { get; set; }

        [DataMember]
        public string tBenToPoolendDate { get; set; }

        [DataMember]
        public string tminusTrasdate { get; set; }

        [DataMember]
        public string tplusreceiptdate { get; set; }
    }
}
