/*
 * Data contract for an ID-proof lookup entry: a code string and a description string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraIDProofSC
    {
        [DataMember]
        public string Cidproofcode { get; set; }

        [DataMember]
        public string Cidproofdesc { get; set; }
    }
}
