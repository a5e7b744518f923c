using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class livestatic
    {
        [DataMember]
        public string NCASHINCDEC { get; set; }

        [DataMember]
        public string NFOINCDEC { get; set; }

        [DataMember]
        public string CLASTCASHUPDATETIME { get; set; }

        [DataMember]
        public string CLASTFOUPDATETIME { get; set; }
    }
}
