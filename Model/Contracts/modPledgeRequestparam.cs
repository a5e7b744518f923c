using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modPledgeRequestparam
    {
        [DataMember]
        public int? tnPledgeSerialno { get; set; }

        [DataMember]
        public string FormType { get; set; }

        [DataMember]
        public string PledgeeIDCode { get; set; }

        [DataMember]
        public int nEntireBranch { get; set; }

        [DataMember]
        public int nEntireregion { get; set; }

        [DataMember]
        public int nEntirezone { get; set; }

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
        public DateTime tdExecDate { get; set; }

        [DataMember]
        public DateTime tdHoldingupto { get; set; }

        [DataMember]
        public DateTime tdTransferDate { get; set; }
    }
}
