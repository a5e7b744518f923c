/*
 * Carries only a client name, cclientname, as a serializable string defaulting to null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getUnregisteredSubBrok
    {
        [DataMember]
        public string cclientname { get; set; }
    }
}
