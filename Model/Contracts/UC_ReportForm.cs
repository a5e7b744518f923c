using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class UC_ReportForm
    {
        [DataMember]
        public string Quit { get; set; }
    }
}
