/*
 * Serializable zone entry with a code, a name and an NSelect flag that stays false until a caller
 * sets it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modZonalMaster
    {
        [DataMember]
        public string CZOCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CZONAME { get; set; }
    }
}
