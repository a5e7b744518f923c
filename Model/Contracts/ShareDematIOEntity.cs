/*
 * Carries two double values in a data contract; a member missing from incoming data reads as 0.0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShareDematIOEntity
    {
        [DataMember]
        public double NNETFACTORVALUE { get; set; }

        [DataMember]
        public double NNETMARKETVALUE { get; set; }
    }
}
