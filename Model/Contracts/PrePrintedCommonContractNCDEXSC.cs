/*
 * Same three auto-property members as the MCX variant; assignments store directly and never pass
 * through the inherited SetValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PrePrintedCommonContractNCDEXSC : ModelBase<PrePrintedCommonContractNCDEXSC>
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string cExchCode { get; set; }
    }
}
