/*
 * Carries only a client name, CCLIENTNAME, as its single serializable data member.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getUpFrontMarginDtl
    {
        [DataMember]
        public string CCLIENTNAME { get; set; }
    }
}
