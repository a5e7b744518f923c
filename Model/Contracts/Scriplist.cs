using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Data contract of one selectable row: string SCRIPCODE and SCRIPNAME plus a bool NSelect.
    /// </summary>
    [DataContract]
    public class Scriplist
    {
        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}
