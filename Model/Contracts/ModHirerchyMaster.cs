using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModHirerchyMaster
    {
        [DataMember]
        public string cOption { get; set; }

        [DataMember]
        public string cFirmnumber { get; set; }

        [DataMember]
        public string cNationalheadcode { get; set; }

        [DataMember]
        public string cOptionalCode { get; set; }

        [DataMember]
        public string cEmail { get; set; }

        [DataMember]
        public string cEmailbc { get; set; }

        [DataMember]
        public string cEmailcc { get; set; }

        [DataMember]
        public string nPincode { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string cNationalheadname { get; set; }

        [DataMember]
        public string cUserAction { get; set; }
    }
}
