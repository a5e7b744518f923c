using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinancePrint
    {
        [DataMember]
        public string cboSendOutputto { get; set; }

        [DataMember]
        public string AnimationType { get; set; }

        [DataMember]
        public string Title { get; set; }
    }
}
