using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReportStatusByre
    {
        [DataMember]
        public string ClientDetails { get; set; }
    }
}
