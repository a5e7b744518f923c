/*
 * Pairs an int value and a display string with an enable flag.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MyData
    {
        [DataMember]
        public int VALUEMEMBER { get; set; }

        [DataMember]
        public bool ENABLE { get; set; }

        [DataMember]
        public string DISPLAYMEMBER { get; set; }

        /// <summary>
        /// Typed as object, so the serializer must recognise the runtime type of whatever is
        /// assigned, or serialization fails.
        /// </summary>
        [DataMember]
        public object ISFOREGROUND { get; set; }
    }
}
