using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable row with a status string, a selection flag, exchange and group codes, a date
    /// held as text, and an integer.
    /// </summary>
    [DataContract]
    public class tblDeleteDay
    {
        [DataMember]
        public string STATUS { get; set; }

        /// <summary>
        /// The leading underscores are part of the serialized names, so peers must send the names
        /// exactly as spelt.
        /// </summary>
        [DataMember]
        public bool _NSEL { get; set; }

        [DataMember]
        public string _EXCHCODE { get; set; }

        [DataMember]
        public string _GROUPCODE { get; set; }

        [DataMember]
        public string _OPDATE { get; set; }

        [DataMember]
        public int _VALLAN { get; set; }
    }
}
