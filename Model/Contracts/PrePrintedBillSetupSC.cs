/*
 * Holds a branch code, an exchange code and a selection bool; the member set matches
 * PrePrintedBillSetupCashSC member for member.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PrePrintedBillSetupSC
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string CExchangeCode { get; set; }
    }
}
