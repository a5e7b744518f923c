using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>An exchange and its order of preference, as the control statement reads them.</summary>
    [DataContract]
    public class ExchPreference
    {
        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public int NPREFERENCE { get; set; }
    }
}
