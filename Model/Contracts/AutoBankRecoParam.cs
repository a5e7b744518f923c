using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBankRecoParam
    {
        [DataMember]
        public bool includeDateChk { get; set; }

        [DataMember]
        public bool recChkFlag { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public bool IgnoreCheck { get; set; }

        [DataMember]
        public int IncludeReferenceCheck { get; set; }

        [DataMember]
        public DateTime bankRecoDate { get; set; }

        [DataMember]
        public string cashBankCode { get; set; }

        [DataMember]
        public int tnIgnorechqplusrecamount { get; set; }
    }
}
