/*
 * Data contract for a nationality lookup entry: a code, a description and an IsReadOnly value, all
 * serialized as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getNationilitylookupSC
    {
        [DataMember]
        public string Cnationalitycode { get; set; }

        [DataMember]
        public string Cnationalitydesc { get; set; }

        [DataMember]
        public string IsReadOnly { get; set; }
    }
}
