/*
 * A flat data contract of brokerage settings. Codes, names, year, firm and user-action values are
 * strings, and the amounts are doubles. Every member is a public auto-property with no logic and
 * no checks.
 */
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

        /// <summary>
        /// The six double members below default to 0 when a payload leaves them out. A missing
        /// amount therefore reads the same as an explicit zero.
        /// </summary>
        [DataMember]
        public double inTotalContractbrok { get; set; }

        [DataMember]
        public double incontractbrok { get; set; }

        [DataMember]
        public double infarcontractbrok { get; set; }

        [DataMember]
        public double infomaxbrok { get; set; }

        [DataMember]
        public double inmaxorderbrok { get; set; }

        [DataMember]
        public double inminimumorderpercentage { get; set; }

        [DataMember]
        public double inmintotalbrok { get; set; }
    }
}
