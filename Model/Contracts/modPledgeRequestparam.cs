using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modPledgeRequestparam
    {
        [DataMember]
        public string tnPledgeSerialno { get; set; }

        [DataMember]
        public string FormType { get; set; }

        [DataMember]
        public string PledgeeIDCode { get; set; }

        [DataMember]
        public string nEntireBranch { get; set; }

        [DataMember]
        public string nEntireregion { get; set; }

        [DataMember]
        public string nEntirezone { get; set; }

        [DataMember]
        public string tcUserAction { get; set; }

        [DataMember]
        public string tnAgreemnetno { get; set; }

        [DataMember]
        public string BenCode { get; set; }

        [DataMember]
        public string BenID { get; set; }

        [DataMember]
        public string BenIDCode { get; set; }

        [DataMember]
        public string PledgeeCode { get; set; }

        [DataMember]
        public string PledgeeID { get; set; }

        [DataMember]
        public string tdExecDate { get; set; }

        [DataMember]
        public string tdHoldingupto { get; set; }

        [DataMember]
        public string tdTransferDate { get; set; }
    }
}
