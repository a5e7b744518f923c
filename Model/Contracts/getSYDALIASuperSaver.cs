/*
 * Holds a branch code, client code and client name as three serializable strings, each null until
 * set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSYDALIASuperSaver
    {
        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }
    }
}
