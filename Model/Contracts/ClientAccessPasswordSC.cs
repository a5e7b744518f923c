/*
 * Data contract with one IsReadOnly flag, which arrives false when a message omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientAccessPasswordSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }
    }
}
