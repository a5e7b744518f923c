using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FrmPanDetail
    {
        [DataMember]
        public string Closed { get; set; }

        [DataMember]
        public string ShowInTaskbar { get; set; }
    }
}
