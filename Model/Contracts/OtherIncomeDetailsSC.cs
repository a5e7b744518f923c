using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OtherIncomeDetailsSC
    {
        [DataMember]
        public string Cyear { get; set; }

        [DataMember]
        public string Dtnetworth { get; set; }

        [DataMember]
        public string Namlprofile { get; set; }

        [DataMember]
        public string Nincome { get; set; }

        [DataMember]
        public string Nnetworth { get; set; }
    }
}
