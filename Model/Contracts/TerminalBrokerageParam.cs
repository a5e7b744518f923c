/*
 * Parameter set of string codes and action fields plus one double, passed together as a single
 * serializable request object.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TerminalBrokerageParam
    {
        [DataMember]
        public string icbrokcode { get; set; }

        [DataMember]
        public string icbrokdefault { get; set; }

        [DataMember]
        public string icbrokdetail { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icterminal { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        /// <summary>
        /// This is the only numeric member; as a non-nullable double it reads as 0 when unset, so
        /// the receiver cannot tell an absent value from an explicit zero.
        /// </summary>
        [DataMember]
        public double incontractbrok { get; set; }
    }
}
