using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModContractParam
    {
        [DataMember]
        public string tcFileName { get; set; }

        [DataMember]
        public string tdFinancedate { get; set; }

        [DataMember]
        public string tdMarketdate { get; set; }

        [DataMember]
        public string tdTodaydate { get; set; }

        [DataMember]
        public string tdVardate { get; set; }

        [DataMember]
        public string tnAdditionalpercentage { get; set; }

        [DataMember]
        public string tnAngleSelection { get; set; }

        [DataMember]
        public string tnClearbalance { get; set; }

        [DataMember]
        public string tnClearstocks { get; set; }

        [DataMember]
        public string tnCollatscripvalfactor { get; set; }

        [DataMember]
        public string tnDeductMargin { get; set; }

        [DataMember]
        public string tnExcludestockforshortage { get; set; }

        [DataMember]
        public string tnFundedstockatcost { get; set; }

        [DataMember]
        public string tnIgnoreELM { get; set; }

        [DataMember]
        public string tnIncludePoastock { get; set; }

        [DataMember]
        public string tnManualvalfactor { get; set; }

        [DataMember]
        public string tnMtfvalfactor { get; set; }

        [DataMember]
        public string tnPledgeenabled { get; set; }

        [DataMember]
        public string tnRetaintiononvar { get; set; }

        [DataMember]
        public string tnRetaintionpercentage { get; set; }

        [DataMember]
        public string tnRiskpercentage { get; set; }

        [DataMember]
        public string tnSebimtfProductcode { get; set; }

        [DataMember]
        public string tnTransfermodeclearance { get; set; }

        [DataMember]
        public string tnUseAgreementnumber { get; set; }
    }
}
