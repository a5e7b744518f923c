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
        public string Inactive { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string Currbalance { get; set; }

        [DataMember]
        public string Netfinaldrcr1 { get; set; }

        [DataMember]
        public string Netfinaldrcr2 { get; set; }

        [DataMember]
        public string Netfinaldrcr3 { get; set; }

        [DataMember]
        public string Netfinaldrcr4 { get; set; }

        [DataMember]
        public string Netfinaldrcr5 { get; set; }

        [DataMember]
        public string Netfinaldrcr6 { get; set; }

        [DataMember]
        public string SMSMessage { get; set; }

        [DataMember]
        public string DealerCode { get; set; }

        [DataMember]
        public string Family { get; set; }

        [DataMember]
        public string IntroducerCode { get; set; }

        [DataMember]
        public string Netonlydrcr1 { get; set; }

        [DataMember]
        public string Netonlydrcr2 { get; set; }

        [DataMember]
        public string Netonlydrcr3 { get; set; }

        [DataMember]
        public string Netonlydrcr4 { get; set; }

        [DataMember]
        public string Netonlydrcr5 { get; set; }

        [DataMember]
        public string Netonlydrcr6 { get; set; }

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

        [DataMember]
        public string AcOpeningDate { get; set; }

        [DataMember]
        public string BenStockValue { get; set; }

        [DataMember]
        public string CEMAILADDRESS { get; set; }

        [DataMember]
        public string CollateralValue { get; set; }

        [DataMember]
        public string Difference { get; set; }

        [DataMember]
        public string MarginStockValue { get; set; }

        [DataMember]
        public string POAStockValue { get; set; }

        [DataMember]
        public string SendSMS { get; set; }

        [DataMember]
        public string TotalStockValue { get; set; }

        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string Netfinaldrcr10 { get; set; }

        [DataMember]
        public string Netfinaldrcr11 { get; set; }

        [DataMember]
        public string Netfinaldrcr12 { get; set; }

        [DataMember]
        public string Netfinaldrcr7 { get; set; }

        [DataMember]
        public string Netfinaldrcr8 { get; set; }

        [DataMember]
        public string Netfinaldrcr9 { get; set; }

        [DataMember]
        public string Netonlydrcr10 { get; set; }

        [DataMember]
        public string Netonlydrcr11 { get; set; }

        [DataMember]
        public string Netonlydrcr12 { get; set; }

        [DataMember]
        public string Netonlydrcr7 { get; set; }

        [DataMember]
        public string Netonlydrcr8 { get; set; }

        [DataMember]
        public string Netonlydrcr9 { get; set; }
    }
}
