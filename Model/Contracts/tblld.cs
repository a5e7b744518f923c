using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class tblld
    {
        [DataMember]
        public int NINT16 { get; set; }

        [DataMember]
        public string Str1 { get; set; }

        [DataMember]
        public string Str2 { get; set; }

        [DataMember]
        public string Str3 { get; set; }

        [DataMember]
        public string Str4 { get; set; }
    }
}
