/*
 * Serializable result row of three strings. Exported is text rather than a bool, so callers
 * compare its value as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExportStatus
    {
        [DataMember]
        public string Error { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Exported { get; set; }
    }
}
