using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MannualBankReco
    {
        [DataMember]
        public string NBANKRECO { get; set; }

        [DataMember]
        public int NOLDBANKRECO { get; set; }
    }
}
