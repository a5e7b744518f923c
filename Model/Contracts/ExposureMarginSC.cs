/*
 * Serializable contract holding one string, Exchange, and no other members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExposureMarginSC
    {
        [DataMember]
        public string Exchange { get; set; }
    }
}
