/*
 * Serializable set of risk-calculation options: exchange and firm scope switches, set-off and
 * interest switches, a selection criterion, and percentage and haircut values.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class riskfactorsSetting
    {
        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public bool DisableCtrl { get; set; }

        [DataMember]
        public bool nchkAccruedInterest { get; set; }

        [DataMember]
        public bool nchkEntireExchange { get; set; }

        [DataMember]
        public bool nchkEntireFirmnumber { get; set; }

        [DataMember]
        public string cboSelectionCriteria { get; set; }

        [DataMember]
        public string ccboExchange { get; set; }

        [DataMember]
        public bool nchkCrBalInt { get; set; }

        [DataMember]
        public bool nchkExclFO { get; set; }

        [DataMember]
        public bool nchkSetOffCash { get; set; }

        [DataMember]
        public bool nchkSetoffBal { get; set; }

        /// <summary>
        /// ntxtIntAbove and ntxtOssalesper hold numbers as text, so they must be parsed before use,
        /// unlike tnHaircut and the other tn values.
        /// </summary>
        [DataMember]
        public string ntxtIntAbove { get; set; }

        [DataMember]
        public string ntxtOssalesper { get; set; }

        [DataMember]
        public string tcFirmnumber { get; set; }

        [DataMember]
        public double tnHaircut { get; set; }

        [DataMember]
        public double tnProfitpercentage { get; set; }

        [DataMember]
        public double tnlosspercentage { get; set; }

        /// <summary>
        /// tnspinage is decimal while the other tn values are double, so arithmetic that mixes them
        /// needs an explicit conversion.
        /// </summary>
        [DataMember]
        public decimal tnspinage { get; set; }
    }
}
