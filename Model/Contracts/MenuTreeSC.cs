using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuTreeSC
    {
        [DataMember]
        public string cmenuin { get; set; }

        [DataMember]
        public string naspuniqueid { get; set; }

        [DataMember]
        public string crestrict { get; set; }

        [DataMember]
        public string CBACKGROUND { get; set; }

        [DataMember]
        public string CFOREGROUND { get; set; }

        [DataMember]
        public string TileTag { get; set; }

        [DataMember]
        public string ctilesset { get; set; }

        [DataMember]
        public string myOpacity { get; set; }

        [DataMember]
        public string cAspopt { get; set; }

        [DataMember]
        public string clevelname { get; set; }

        [DataMember]
        public string cprompt { get; set; }

        [DataMember]
        public string nitemnumber { get; set; }

        [DataMember]
        public string nmenuorder { get; set; }
    }
}
