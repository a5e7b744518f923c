/*
 * Defines a selectable row linking an exchange code, a book type and a group code as strings;
 * NSelect reads back false when it is absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getExchBookType
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        [DataMember]
        public string GROUPCODE { get; set; }
    }
}
