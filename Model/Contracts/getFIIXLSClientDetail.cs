using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFIIXLSClientDetail
    {
        [DataMember]
        public bool TOSEND { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }
    }
}
