/*
 * Holds a double HairCut and a string ROWID; HairCut reads zero when the payload omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetDistinctValuation
    {
        [DataMember]
        public double HairCut { get; set; }

        [DataMember]
        public string ROWID { get; set; }
    }
}
