/*
 * Defines a serializable record of one client's holding in one scrip: client, branch, dealer and
 * family codes, scrip and ISIN identifiers, several quantity fields, and valuation and
 * factored-value figures. Every property carries [DataMember], so DataContractSerializer writes
 * and reads all of them under their own property names. An unset string travels as null and an
 * unset double as 0. The type has no behavior and only carries data between the layers that fill
 * and read it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryPOAStockGrid
    {
        [DataMember]
        public string ClientName { get; set; }

        /// <summary>
        /// Typed double, unlike most value members below, so it serializes as a number and defaults
        /// to 0 rather than null when the sender omits it; Valuation follows the same rule.
        /// </summary>
        [DataMember]
        public double FactoredValue { get; set; }

        [DataMember]
        public string ScripName { get; set; }

        [DataMember]
        public double Valuation { get; set; }

        /// <summary>
        /// This and the other quantity and value members are strings, so any arithmetic on them
        /// needs parsing first, and null or non-numeric text is left to the caller to handle.
        /// </summary>
        [DataMember]
        public string BenCusaQty { get; set; }

        [DataMember]
        public string BenQty { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        /// <summary>
        /// A string, not a bool, so eligibility is whatever text the sender supplies, and null when
        /// it is absent.
        /// </summary>
        [DataMember]
        public string CNBFCELIGIBLE { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string DealerCode { get; set; }

        [DataMember]
        public string Factor { get; set; }

        [DataMember]
        public string Family { get; set; }

        [DataMember]
        public string ISINCode { get; set; }

        [DataMember]
        public string IlliquidTotal { get; set; }

        [DataMember]
        public string IntroCode { get; set; }

        [DataMember]
        public string Lii_Flag { get; set; }

        [DataMember]
        public string LiquidTotal { get; set; }

        [DataMember]
        public string MarginQty { get; set; }

        [DataMember]
        public string Market { get; set; }

        [DataMember]
        public string NBFCFactoredValue { get; set; }

        [DataMember]
        public string NBFCValuation { get; set; }

        [DataMember]
        public string NNBFCRATIO { get; set; }

        [DataMember]
        public string NON_NBFCValuation { get; set; }

        [DataMember]
        public string NON_NBFC_FactoredVal { get; set; }

        [DataMember]
        public string Nbencusafactvalue { get; set; }

        [DataMember]
        public string Nbencusavalue { get; set; }

        [DataMember]
        public string Nbenfactvalue { get; set; }

        [DataMember]
        public string Nbenvalue { get; set; }

        [DataMember]
        public string Nmarfactvalue { get; set; }

        [DataMember]
        public string Nmarginvalue { get; set; }

        [DataMember]
        public string Nperpoafactvalue { get; set; }

        [DataMember]
        public string Nperpoavalue { get; set; }

        [DataMember]
        public string Npoafactvalue { get; set; }

        [DataMember]
        public string Npoavalue { get; set; }

        [DataMember]
        public string POAQty { get; set; }

        [DataMember]
        public string PPOAFactoredVal { get; set; }

        [DataMember]
        public string PPOAQty { get; set; }

        [DataMember]
        public string PersonalPOAVal { get; set; }

        [DataMember]
        public string RelationCode { get; set; }

        [DataMember]
        public string ScripCode { get; set; }

        [DataMember]
        public string SubCode { get; set; }

        [DataMember]
        public string SubFamily { get; set; }

        [DataMember]
        public string TeamLeader { get; set; }

        [DataMember]
        public string TermCode { get; set; }

        [DataMember]
        public string TotalQty { get; set; }

        [DataMember]
        public string nSebimtfexist { get; set; }
    }
}
