using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNBFCtoPOAdetails
    {
        [DataMember]
        public string NSTKAVAILABLE { get; set; }

        [DataMember]
        public string NSTKPICKUP { get; set; }

        [DataMember]
        public int Indexvalue { get; set; }
    }
}
