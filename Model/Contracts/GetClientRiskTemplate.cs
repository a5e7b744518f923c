using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientRiskTemplate
    {
        [DataMember]
        public string RiskTemplateCode { get; set; }

        [DataMember]
        public string MarginType { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string RiskID { get; set; }

        [DataMember]
        public string RiskIDName { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string AdditionalMarginPercent { get; set; }

        [DataMember]
        public string BookedLossBenefit { get; set; }

        [DataMember]
        public string BookedProfitBenefit { get; set; }

        [DataMember]
        public string M2MLossBenefit { get; set; }

        [DataMember]
        public string M2MProfitBenefit { get; set; }

        [DataMember]
        public string DeliveryOrderAllowed { get; set; }

        [DataMember]
        public string DeliveryPercent { get; set; }

        [DataMember]
        public string IngoreDervExpoMargin { get; set; }

        [DataMember]
        public string IngoreSpanMargin { get; set; }

        [DataMember]
        public string MarginOrderAllowed { get; set; }

        [DataMember]
        public string MarginPercent { get; set; }

        [DataMember]
        public string TopUpPerExposure { get; set; }

        [DataMember]
        public string TopUpPerSpan { get; set; }

        [DataMember]
        public string nBEN { get; set; }

        [DataMember]
        public string nCollat { get; set; }

        [DataMember]
        public string nPOA { get; set; }

        [DataMember]
        public string rowState { get; set; }

        [DataMember]
        public string IsNewClient { get; set; }

        [DataMember]
        public string SquareOffTime { get; set; }
    }
}
