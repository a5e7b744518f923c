/*
 * Data contract describing an error as a header, detail text, an exception message and an
 * ExceptionType value, all set by the caller.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FaultDetail
    {
        [DataMember]
        public string Details { get; set; }

        [DataMember]
        public string Header { get; set; }

        [DataMember]
        public string ExceptionMessage { get; set; }

        [DataMember]
        public ExceptionType ExceptionType { get; set; }
    }
}
