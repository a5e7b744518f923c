using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NormalBrokerageParam
    {
        [DataMember]
        public string icbrokcode { get; set; }

        [DataMember]
        public string icbrokdefault { get; set; }

        [DataMember]
        public string icbrokdetail { get; set; }

        [DataMember]
        public string icbrokname { get; set; }

        [DataMember]
        public string icdevicename { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icminbothside { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string inTotalContractbrok { get; set; }

        [DataMember]
        public string incontractbrok { get; set; }

        [DataMember]
        public string infarcontractbrok { get; set; }

        [DataMember]
        public string infomaxbrok { get; set; }

        [DataMember]
        public string inmaxorderbrok { get; set; }

        [DataMember]
        public string inminimumorderpercentage { get; set; }

        [DataMember]
        public string inmintotalbrok { get; set; }
    }
}
