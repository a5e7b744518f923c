/*
 * Holds four strings and a bool NSelect as auto-properties; members missing from incoming data
 * stay null, or false for NSelect.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientQuery
    {
        [DataMember]
        public string Ccondition { get; set; }

        [DataMember]
        public string CEndcondition { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CDataType { get; set; }

        [DataMember]
        public string cDispName { get; set; }
    }
}
