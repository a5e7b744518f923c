/*
 * Five lowercase, ic-prefixed string inputs. NEATrminalSC carries three of the same fields under
 * uppercase names without the prefix.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NEATerminalParam
    {
        [DataMember]
        public string iccashderivatives { get; set; }

        [DataMember]
        public string iccomputer { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string icuserid { get; set; }
    }
}
