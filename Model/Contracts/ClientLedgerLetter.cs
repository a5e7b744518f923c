/*
 * Carries everything one client ledger letter needs as a single flat data contract. It holds the
 * client's codes, the primary and Correspondence address sets and contact numbers, the issuing
 * company's address and contacts, compliance contacts, exchange registration text and letter
 * values such as transaction date and frequency. Many members share a name with ClientDetails, and
 * two share a name with ClientLedger. Nothing here copies values between those types, so a caller
 * must fill each member. Apart from isEconfirmation, every member is a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientLedgerLetter
    {
        /// <summary>
        /// ClientCode and the other names shared with ClientDetails match it exactly in spelling
        /// and case, which lets values be assigned member for member.
        /// </summary>
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public bool isEconfirmation { get; set; }

        /// <summary>
        /// DematAccountNo, BranchCode, DealerCode, CiNumber and CloseOut have no counterpart in
        /// ClientDetails, so they must come from elsewhere.
        /// </summary>
        [DataMember]
        public string DematAccountNo { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Address1 { get; set; }

        [DataMember]
        public string Address2 { get; set; }

        [DataMember]
        public string Address3 { get; set; }

        [DataMember]
        public string CFINITYFISDOMFLAG { get; set; }

        [DataMember]
        public string CiNumber { get; set; }

        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string CloseOut { get; set; }

        /// <summary>
        /// The company address, email and telephone members are the same for every client's letter.
        /// They are still stored per instance, so each letter must be given them.
        /// </summary>
        [DataMember]
        public string CompanyAddress { get; set; }

        [DataMember]
        public string CompanyEmail { get; set; }

        [DataMember]
        public string CompanyTelephone { get; set; }

        [DataMember]
        public string CorrespondenceAddress1 { get; set; }

        [DataMember]
        public string CorrespondenceAddress2 { get; set; }

        [DataMember]
        public string CorrespondenceAddress3 { get; set; }

        [DataMember]
        public string CorrespondenceCity { get; set; }

        [DataMember]
        public string CorrespondenceCountry { get; set; }

        [DataMember]
        public string CorrespondencePincode { get; set; }

        [DataMember]
        public string CorrespondenceState { get; set; }

        [DataMember]
        public string Country { get; set; }

        [DataMember]
        public string DealerCode { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string FamilyCode { get; set; }

        [DataMember]
        public string Fax { get; set; }

        /// <summary>
        /// FrequencyDesc is free text. Nothing here ties it to any code.
        /// </summary>
        [DataMember]
        public string FrequencyDesc { get; set; }

        [DataMember]
        public string ISDNo { get; set; }

        [DataMember]
        public string IntroducerCode { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public string PanGir { get; set; }

        [DataMember]
        public string PinCode { get; set; }

        [DataMember]
        public string Prefix { get; set; }

        [DataMember]
        public string ReferredBy { get; set; }

        [DataMember]
        public string RelationshipCode { get; set; }

        [DataMember]
        public string STDNo { get; set; }

        [DataMember]
        public string State { get; set; }

        [DataMember]
        public string SubFamily { get; set; }

        [DataMember]
        public string SubGroup { get; set; }

        [DataMember]
        public string TeamLeader { get; set; }

        [DataMember]
        public string Telephone1 { get; set; }

        [DataMember]
        public string Telephone2 { get; set; }

        [DataMember]
        public string Telephone3 { get; set; }

        [DataMember]
        public string TelnoFen { get; set; }

        [DataMember]
        public string TermCode { get; set; }

        /// <summary>
        /// The compliance members are per-letter strings like the company ones, so each letter
        /// carries its own copy.
        /// </summary>
        [DataMember]
        public string complianceEmail { get; set; }

        [DataMember]
        public string complianceOfficer { get; set; }

        [DataMember]
        public string complianceTelephone { get; set; }

        [DataMember]
        public string exchangeReg { get; set; }

        [DataMember]
        public string isPanAsPassWord { get; set; }

        /// <summary>
        /// nDoneTransaction and nSebi10000retain are strings here, just as in ClientLedger, so
        /// those two values pass across without conversion.
        /// </summary>
        [DataMember]
        public string nDoneTransaction { get; set; }

        [DataMember]
        public string nSebi10000retain { get; set; }

        /// <summary>
        /// transactionDate is a string, unlike the DateTime transaction dates elsewhere. The letter
        /// carries whatever date text the caller formatted.
        /// </summary>
        [DataMember]
        public string transactionDate { get; set; }
    }
}
