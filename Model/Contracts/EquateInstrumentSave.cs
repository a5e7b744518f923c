/*
 * Plain serializable record of five values: four strings and ADDMARGINPERCENT, which is an int, so
 * a fractional percent cannot be carried.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EquateInstrumentSave
    {
        [DataMember]
        public int ADDMARGINPERCENT { get; set; }

        [DataMember]
        public string COMMONINSTRUMENTID { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string Firmnumber { get; set; }

        [DataMember]
        public string ISINCODE { get; set; }
    }
}
