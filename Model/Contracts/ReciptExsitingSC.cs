/*
 * Carries two int members, NHOREPROCESS and NREPROCESS, which stay 0 when the sender omits them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReciptExsitingSC
    {
        [DataMember]
        public int NHOREPROCESS { get; set; }

        [DataMember]
        public int NREPROCESS { get; set; }
    }
}
