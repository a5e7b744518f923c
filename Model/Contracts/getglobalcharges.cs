using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getglobalcharges
    {
        [DataMember]
        public string CCHARGECODE { get; set; }

        [DataMember]
        public string CCHARGEDESC { get; set; }

        [DataMember]
        public string CDEFAULT { get; set; }

        [DataMember]
        public string icgriddetails { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
