/*
 * Data contract that exposes only Cpepstatuscode, a string, to the serializer.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraPepStatusSC
    {
        [DataMember]
        public string Cpepstatuscode { get; set; }
    }
}
