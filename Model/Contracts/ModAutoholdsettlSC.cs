using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoholdsettlSC
    {
        [DataMember]
        public string NSALEQTY1 { get; set; }

        [DataMember]
        public string NSALEQTY2 { get; set; }

        [DataMember]
        public string NSALEQTY3 { get; set; }

        [DataMember]
        public string NRETAINQTY { get; set; }
    }
}
