/*
 * Carries two strings and an int, nExchange, as a data contract. nExchange defaults to 0 when
 * unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PledgeUnpledgeSC
    {
        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CPLEDGEECODE { get; set; }

        [DataMember]
        public int nExchange { get; set; }
    }
}
