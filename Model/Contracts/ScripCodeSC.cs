/*
 * Data contract of one row: an int row number plus string scrip code and name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripCodeSC
    {
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }
    

        [DataMember]
        public string SCRIPNAME { get; set; }
    }
}
