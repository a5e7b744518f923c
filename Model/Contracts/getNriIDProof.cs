/*
 * Data contract carrying a single CNRIPROOF string member for serialization.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getNriIDProof
    {
        [DataMember]
        public string CNRIPROOF { get; set; }
    }
}
