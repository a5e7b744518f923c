/*
 * Serializable holder for a single string, ExportDataFor, with no other state.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExportData
    {
        [DataMember]
        public string ExportDataFor { get; set; }
    }
}
