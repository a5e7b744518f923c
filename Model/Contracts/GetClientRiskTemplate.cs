/*
 * Holds one row of risk settings keyed by template, margin type and client, with most numeric
 * settings declared as double auto-properties. Every member opts in through DataMember, so the
 * whole record crosses the serializer, and any number that is not set reads as zero.
 */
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

        /// <summary>
        /// NROWNUMBER and RiskID are int, so values absent from the payload deserialize as zero.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public int RiskID { get; set; }

        [DataMember]
        public string RiskIDName { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public double AdditionalMarginPercent { get; set; }

        [DataMember]
        public double BookedLossBenefit { get; set; }

        [DataMember]
        public double BookedProfitBenefit { get; set; }

        [DataMember]
        public double M2MLossBenefit { get; set; }

        [DataMember]
        public double M2MProfitBenefit { get; set; }

        [DataMember]
        public double DeliveryOrderAllowed { get; set; }

        [DataMember]
        public double DeliveryPercent { get; set; }

        [DataMember]
        public double IngoreDervExpoMargin { get; set; }

        [DataMember]
        public double IngoreSpanMargin { get; set; }

        [DataMember]
        public double MarginOrderAllowed { get; set; }

        [DataMember]
        public double MarginPercent { get; set; }

        [DataMember]
        public double TopUpPerExposure { get; set; }

        [DataMember]
        public double TopUpPerSpan { get; set; }

        [DataMember]
        public double nBEN { get; set; }

        [DataMember]
        public double nCollat { get; set; }

        [DataMember]
        public double nPOA { get; set; }

        [DataMember]
        public string rowState { get; set; }

        [DataMember]
        public bool IsNewClient { get; set; }

        /// <summary>
        /// SquareOffTime is a non-nullable DateTime, so an unset value is DateTime.MinValue rather
        /// than null.
        /// </summary>
        [DataMember]
        public DateTime SquareOffTime { get; set; }

        /// <summary>
        /// Unlike the bool NSelect of the other contracts in this set, this NSelect is a string, so
        /// it carries text on the wire rather than true or false.
        /// </summary>
        [DataMember]
        public string NSelect { get; set; }
    }
}
