using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class WebClientClient
    {
        [DataMember]
        public string GetCompleted { get; set; }
    }
}
