/*
 * Pairs a granted_role string with an int AccessFlag, which reads as 0 when absent from serialized
 * input.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuRolSC
    {
        [DataMember]
        public int AccessFlag { get; set; }

        [DataMember]
        public string granted_role { get; set; }
    }
}
