/*
 * Holds one row of four string fields and one int, NACTUALQTY, which reads 0 when the sender
 * leaves it out.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EarlyPayinSC
    {
        [DataMember]
        public string SERIAL { get; set; }

        [DataMember]
        public string CFILENAME { get; set; }

        [DataMember]
        public string CMARKETTYPE { get; set; }

        [DataMember]
        public int NACTUALQTY { get; set; }

        [DataMember]
        public string VALLAN { get; set; }
    }
}
