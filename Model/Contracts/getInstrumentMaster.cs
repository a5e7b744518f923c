/*
 * Data contract that pairs an instrument string with its EXPIRYDAY, which is also held as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getInstrumentMaster
    {
        [DataMember]
        public string INSTRUMENT { get; set; }

        [DataMember]
        public string EXPIRYDAY { get; set; }
    }
}
