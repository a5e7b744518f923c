/*
 * Holds three string values and a bool NSelect as serialized auto-properties; NSelect reads false
 * when the payload omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientMaster
    {
        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}
