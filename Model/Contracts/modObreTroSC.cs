/*
 * Carries one remark string as its only data member.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modObreTroSC
    {
        [DataMember]
        public string CRemark { get; set; }
    }
}
