/*
 * Holds one row of limit settings as a data contract: multipliers, order limits, alert percentages
 * in sets of three, and inclusion flags, along with a client name, product name and row state.
 * Almost every setting is a string, so nothing here checks that a value is numeric or in range.
 * GEMultiplier is the only double, IsSelected, Check and IsNewClient are bools, and periodicity
 * and Count are ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MarginParameterLimits
    {
        /// <summary>
        /// cPeriodicity is a string and periodicity an int; they are separate members, and nothing
        /// here keeps them in step.
        /// </summary>
        [DataMember]
        public string cPeriodicity { get; set; }

        [DataMember]
        public bool IsSelected { get; set; }

        /// <summary>
        /// GEMultiplier is a double while the other multipliers are strings, so 2.5 arrives typed
        /// here but as text like "2.5" elsewhere, and parsing that text depends on culture.
        /// </summary>
        [DataMember]
        public double GEMultiplier { get; set; }

        /// <summary>
        /// A free string; this type defines no set of allowed row states.
        /// </summary>
        [DataMember]
        public string rowState { get; set; }

        [DataMember]
        public string IEMargin { get; set; }

        [DataMember]
        public string IMMultiplier { get; set; }

        [DataMember]
        public string INPremium { get; set; }

        [DataMember]
        public string IncludeMTMP { get; set; }

        [DataMember]
        public string MOQuantity { get; set; }

        [DataMember]
        public string MOValue { get; set; }

        [DataMember]
        public string MTMOrderMultiplier { get; set; }

        [DataMember]
        public string NEMultiplier { get; set; }

        [DataMember]
        public string NPMultiplier { get; set; }

        [DataMember]
        public string NQLimit { get; set; }

        [DataMember]
        public string NSMultiplier { get; set; }

        [DataMember]
        public string POValue { get; set; }

        [DataMember]
        public string POrderMultiplier { get; set; }

        [DataMember]
        public string RetainMultiplier { get; set; }

        [DataMember]
        public string SingleTrnLimit { get; set; }

        [DataMember]
        public string SingleTrnQty { get; set; }

        [DataMember]
        public string TurnOverMultiplier { get; set; }

        /// <summary>
        /// Check and IsSelected are separate bools, and both are false when unset.
        /// </summary>
        [DataMember]
        public bool Check { get; set; }

        [DataMember]
        public int periodicity { get; set; }

        [DataMember]
        public string BEMultiplier { get; set; }

        /// <summary>
        /// The alert percentages come in sets suffixed 1 to 3 for GE, MTM, NE, Pen, SE and Turn,
        /// and nothing here orders or bounds the three values in a set.
        /// </summary>
        [DataMember]
        public string GEAlertPercent1 { get; set; }

        [DataMember]
        public string GEAlertPercent2 { get; set; }

        [DataMember]
        public string GEAlertPercent3 { get; set; }

        [DataMember]
        public string GrossCheck { get; set; }

        [DataMember]
        public string MTMAlertPercent1 { get; set; }

        [DataMember]
        public string MTMAlertPercent2 { get; set; }

        [DataMember]
        public string MTMAlertPercent3 { get; set; }

        [DataMember]
        public string Multiplier { get; set; }

        [DataMember]
        public string NDeliveryOrderAllowed { get; set; }

        [DataMember]
        public string NDeliveryPercent { get; set; }

        [DataMember]
        public string NEAlertPercent1 { get; set; }

        [DataMember]
        public string NEAlertPercent2 { get; set; }

        [DataMember]
        public string NEAlertPercent3 { get; set; }

        [DataMember]
        public string NMAREXPLIMITINCLUSION { get; set; }

        [DataMember]
        public string NMTMLIMITINCLUSION { get; set; }

        [DataMember]
        public string NMarginOrderAllowed { get; set; }

        [DataMember]
        public string NMarginPercent { get; set; }

        [DataMember]
        public string NOPTIONLIMITINCLUSION { get; set; }

        [DataMember]
        public string NOPTIONPREMULTIPLIER { get; set; }

        [DataMember]
        public string NOPTIONWRITERMULTIPLIER { get; set; }

        [DataMember]
        public string PenAlertPercent1 { get; set; }

        [DataMember]
        public string PenAlertPercent2 { get; set; }

        [DataMember]
        public string PenAlertPercent3 { get; set; }

        [DataMember]
        public string SEAlertPercent1 { get; set; }

        [DataMember]
        public string SEAlertPercent2 { get; set; }

        [DataMember]
        public string SEAlertPercent3 { get; set; }

        [DataMember]
        public string TurnAlertPercent1 { get; set; }

        [DataMember]
        public string TurnAlertPercent2 { get; set; }

        [DataMember]
        public string TurnAlertPercent3 { get; set; }

        [DataMember]
        public string UseMultiplier { get; set; }

        [DataMember]
        public string ClientLimit { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public bool IsNewClient { get; set; }

        /// <summary>
        /// grossCheck and GrossCheck differ only in case; they are two members with distinct
        /// serialized names, and nothing here links them.
        /// </summary>
        [DataMember]
        public string grossCheck { get; set; }

        /// <summary>
        /// Count is an int member of the row itself and defaults to 0 when unset.
        /// </summary>
        [DataMember]
        public int Count { get; set; }

        [DataMember]
        public string productName { get; set; }
    }
}
