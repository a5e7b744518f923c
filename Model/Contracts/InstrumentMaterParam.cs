/*
 * Four string parameters, each null when not supplied. The expiry day is text, so any format
 * passes through unchecked.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InstrumentMaterParam
    {
        [DataMember]
        public string icExpiryday { get; set; }

        [DataMember]
        public string icFirmnumber { get; set; }

        [DataMember]
        public string icInstrument { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
