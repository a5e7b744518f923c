/*
 * Describes one row as a flat data contract of auto-properties. It holds code and name strings,
 * contact fields, twelve Netfinaldrcr and twelve Netonlydrcr doubles, stock and collateral
 * amounts, an opening date and an NSelect flag. There is no logic, so no property is computed from
 * another and each value is exactly what the sender assigned. Unset doubles serialize as 0,
 * strings as null, the date as DateTime.MinValue and NSelect as false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AgeingAcrossYearSC
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public double Inactive { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public double Currbalance { get; set; }

        /// <summary>
        /// Netfinaldrcr1 to 6 are declared here and 7 to 12 near the end of the class. Nothing in
        /// the class links a Netfinaldrcr value to the Netonlydrcr with the same number.
        /// </summary>
        [DataMember]
        public double Netfinaldrcr1 { get; set; }

        [DataMember]
        public double Netfinaldrcr2 { get; set; }

        [DataMember]
        public double Netfinaldrcr3 { get; set; }

        [DataMember]
        public double Netfinaldrcr4 { get; set; }

        [DataMember]
        public double Netfinaldrcr5 { get; set; }

        [DataMember]
        public double Netfinaldrcr6 { get; set; }

        [DataMember]
        public string SMSMessage { get; set; }

        [DataMember]
        public string DealerCode { get; set; }

        [DataMember]
        public string Family { get; set; }

        [DataMember]
        public string IntroducerCode { get; set; }

        [DataMember]
        public double Netonlydrcr1 { get; set; }

        [DataMember]
        public double Netonlydrcr2 { get; set; }

        [DataMember]
        public double Netonlydrcr3 { get; set; }

        [DataMember]
        public double Netonlydrcr4 { get; set; }

        [DataMember]
        public double Netonlydrcr5 { get; set; }

        [DataMember]
        public double Netonlydrcr6 { get; set; }

        [DataMember]
        public string RelationshipCode { get; set; }

        [DataMember]
        public string SubFamily { get; set; }

        [DataMember]
        public string TeamLeader { get; set; }

        [DataMember]
        public string TermCode { get; set; }

        [DataMember]
        public string Careamanagercode { get; set; }

        [DataMember]
        public string Careamanagername { get; set; }

        [DataMember]
        public string Cbranchmanagercode { get; set; }

        [DataMember]
        public string Cbranchmanagername { get; set; }

        [DataMember]
        public string Cclusterheadcode { get; set; }

        [DataMember]
        public string Cclusterheadname { get; set; }

        [DataMember]
        public string Cdealername { get; set; }

        [DataMember]
        public string Cfamilyname { get; set; }

        [DataMember]
        public string Cintroducername { get; set; }

        [DataMember]
        public string Cnationalheadcode { get; set; }

        [DataMember]
        public string Cnationalheadname { get; set; }

        [DataMember]
        public string Cregionalheadcode { get; set; }

        [DataMember]
        public string Cregionalheadname { get; set; }

        [DataMember]
        public string Cregionalmanagercode { get; set; }

        [DataMember]
        public string Cregionalmanagername { get; set; }

        [DataMember]
        public string Crelationshipname { get; set; }

        [DataMember]
        public string Csubfamilyname { get; set; }

        [DataMember]
        public string Cteamleadername { get; set; }

        [DataMember]
        public string Cteammanagercode { get; set; }

        [DataMember]
        public string Cteammanagername { get; set; }

        /// <summary>
        /// This is a non-nullable DateTime, so a missing opening date cannot be null and appears as
        /// DateTime.MinValue instead.
        /// </summary>
        [DataMember]
        public DateTime AcOpeningDate { get; set; }

        [DataMember]
        public double BenStockValue { get; set; }

        [DataMember]
        public string CEMAILADDRESS { get; set; }

        [DataMember]
        public double CollateralValue { get; set; }

        /// <summary>
        /// Stored as given; this class does not work it out from CollateralValue or from any stock
        /// value.
        /// </summary>
        [DataMember]
        public double Difference { get; set; }

        [DataMember]
        public double MarginStockValue { get; set; }

        [DataMember]
        public double POAStockValue { get; set; }

        /// <summary>
        /// A string, unlike the bool NSelect, so any text passes through without a check.
        /// </summary>
        [DataMember]
        public string SendSMS { get; set; }

        /// <summary>
        /// This class does not sum it from BenStockValue, MarginStockValue or POAStockValue;
        /// whoever fills the object must keep them consistent.
        /// </summary>
        [DataMember]
        public double TotalStockValue { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        /// <summary>
        /// Declaration order does not fix the serialized order. With no Order on DataMember, the
        /// serializer writes members by name, so Netfinaldrcr1 is followed by Netfinaldrcr10, 11
        /// and 12, then Netfinaldrcr2.
        /// </summary>
        [DataMember]
        public double Netfinaldrcr10 { get; set; }

        [DataMember]
        public double Netfinaldrcr11 { get; set; }

        [DataMember]
        public double Netfinaldrcr12 { get; set; }

        [DataMember]
        public double Netfinaldrcr7 { get; set; }

        [DataMember]
        public double Netfinaldrcr8 { get; set; }

        [DataMember]
        public double Netfinaldrcr9 { get; set; }

        /// <summary>
        /// The same holds for this series: when serialized, Netonlydrcr10, 11 and 12 fall between
        /// Netonlydrcr1 and Netonlydrcr2.
        /// </summary>
        [DataMember]
        public double Netonlydrcr10 { get; set; }

        [DataMember]
        public double Netonlydrcr11 { get; set; }

        [DataMember]
        public double Netonlydrcr12 { get; set; }

        [DataMember]
        public double Netonlydrcr7 { get; set; }

        [DataMember]
        public double Netonlydrcr8 { get; set; }

        [DataMember]
        public double Netonlydrcr9 { get; set; }
    }
}
