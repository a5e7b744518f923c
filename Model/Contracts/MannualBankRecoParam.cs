using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MannualBankRecoParam
    {
        [DataMember]
        public bool IsCheckAll { get; set; }
    }
}
