using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ValtetoFinishJobLog
    {
        [DataMember]
        public string OptionNamenew { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string Status { get; set; }
    }
}
