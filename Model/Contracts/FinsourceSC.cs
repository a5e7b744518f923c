/*
 * Carries CCLIENTCODE, CCLIENTNAME and a double NTOTALAMOUNT as one serializable row, with no
 * logic of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinsourceSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public double NTOTALAMOUNT { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }
    }
}
