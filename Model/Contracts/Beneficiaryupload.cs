using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Beneficiaryupload
    {
        [DataMember]
        public string cScripcode { get; set; }

        [DataMember]
        public string cScripname { get; set; }

        [DataMember]
        public string cClientname { get; set; }
    }
}

namespace Model
{
    [DataContract]
    public class BeneficiaryUpload
    {
    }
}
