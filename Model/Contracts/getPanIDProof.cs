/*
 * Data contract pairing a CPANEXEMPTIDPROOF code with its CPANEXEMPTIDDESC description string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getPanIDProof
    {
        [DataMember]
        public string CPANEXEMPTIDDESC { get; set; }

        [DataMember]
        public string CPANEXEMPTIDPROOF { get; set; }
    }
}
