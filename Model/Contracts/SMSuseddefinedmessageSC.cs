/*
 * Data contract holding one string member, NREPORTCODE, despite its numeric-style prefix.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SMSuseddefinedmessageSC
    {
        [DataMember]
        public string NREPORTCODE { get; set; }
    }
}
