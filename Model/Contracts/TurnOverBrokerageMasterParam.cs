/*
 * Parameter set of string codes, names, interval and scheme settings together with five double
 * amounts, sent as one serializable object.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TurnOverBrokerageMasterParam
    {
        [DataMember]
        public string icbrokcode { get; set; }

        [DataMember]
        public string icbrokdefault { get; set; }

        [DataMember]
        public string icbrokdetail { get; set; }

        [DataMember]
        public string icbrokname { get; set; }

        /// <summary>
        /// The interval and minimum-on-both-sides values are strings, so the serializer does no
        /// numeric check on them.
        /// </summary>
        [DataMember]
        public string icchargesinterval { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icminimumonbothside { get; set; }

        [DataMember]
        public string icturninterval { get; set; }

        [DataMember]
        public string icturnschemetype { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        /// <summary>
        /// Each of the five doubles reads as 0 when unset, so a receiver cannot tell a zero amount
        /// from an omitted one.
        /// </summary>
        [DataMember]
        public double incontractbrok { get; set; }

        [DataMember]
        public double incrossbrokapply { get; set; }

        [DataMember]
        public double infreedeliveryvolume { get; set; }

        [DataMember]
        public double infreeintradayvolume { get; set; }

        [DataMember]
        public double inmonthlycharges { get; set; }

        [DataMember]
        public string icdevice { get; set; }
    }
}
