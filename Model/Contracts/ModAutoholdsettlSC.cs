/*
 * Holds three int NSALEQTY members and a double NRETAINQTY as one data contract. Each reads as 0
 * when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoholdsettlSC
    {
        [DataMember]
        public int NSALEQTY1 { get; set; }

        [DataMember]
        public int NSALEQTY2 { get; set; }

        [DataMember]
        public int NSALEQTY3 { get; set; }

        [DataMember]
        public double NRETAINQTY { get; set; }
    }
}
