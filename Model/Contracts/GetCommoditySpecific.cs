/*
 * Holds one listed row: an int NROWNUMBER followed by six string columns, all opt-in DataMember
 * auto-properties that keep their property names on the wire.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCommoditySpecific
    {
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string CCOMPCODE { get; set; }

        [DataMember]
        public string CHARGECODE { get; set; }

        [DataMember]
        public string CCHARGEON { get; set; }

        [DataMember]
        public string CCOMPNAME { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CSTAMPDESC { get; set; }
    }
}
