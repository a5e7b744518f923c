using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchMargPledg
    {
        [DataMember]
        public string NENTEREDQTY { get; set; }

        [DataMember]
        public string Indexvalue { get; set; }

        [DataMember]
        public string NENTEREDVALUE { get; set; }
    }
}
