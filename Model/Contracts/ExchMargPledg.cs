using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchMargPledg
    {
        [DataMember]
        public int NENTEREDQTY { get; set; }

        [DataMember]
        public int Indexvalue { get; set; }

        [DataMember]
        public int NENTEREDVALUE { get; set; }
    }
}
