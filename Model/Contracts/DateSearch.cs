using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DateSearch
    {
        [DataMember]
        public string Owner { get; set; }

        [DataMember]
        public string ShowInTaskbar { get; set; }

        [DataMember]
        public string WindowStartupLocation { get; set; }
    }
}
