/*
 * Carries request values and an IsReadOnly flag as a data contract; NEKYCDOUCMENTNO stays 0 and
 * IsReadOnly stays false when the sender leaves them out.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class REkycSC
    {
        [DataMember]
        public string CREQUESTTYPE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public int NEKYCDOUCMENTNO { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }
    }
}
