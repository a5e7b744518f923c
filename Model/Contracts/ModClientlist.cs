using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClientlist
    {
        [DataMember]
        public string tcFirmFilter { get; set; }

        [DataMember]
        public string tcMainstring { get; set; }

        [DataMember]
        public string tcOrdercriteria { get; set; }

        [DataMember]
        public string tcSubstring { get; set; }

        [DataMember]
        public int tnAngleselection { get; set; }
    }
}
