/*
 * Carries one journal record's fields as a data contract; every property is a string except
 * IsImage, a bool that is false when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JournalRegSC
    {
        [DataMember]
        public string JVNUMBER { get; set; }

        [DataMember]
        public bool IsImage { get; set; }

        [DataMember]
        public string VALLAN { get; set; }

        [DataMember]
        public string DESCRIPT { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string JVNAME { get; set; }
    }
}
