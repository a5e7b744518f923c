using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBankRecoParam
    {
        [DataMember]
        public string includeDateChk { get; set; }

        [DataMember]
        public string recChkFlag { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string IgnoreCheck { get; set; }

        [DataMember]
        public string IncludeReferenceCheck { get; set; }

        [DataMember]
        public string bankRecoDate { get; set; }

        [DataMember]
        public string cashBankCode { get; set; }

        [DataMember]
        public string tnIgnorechqplusrecamount { get; set; }
    }
}
