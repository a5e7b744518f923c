/*
 * Serializable data contract pairing two strings, STR1 and PaymentMode, with no behaviour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetPayMode
    {
        [DataMember]
        public string STR1 { get; set; }

        [DataMember]
        public string PaymentMode { get; set; }
    }
}
