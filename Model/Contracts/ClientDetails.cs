/*
 * Carries one client's contact, address, grouping and tax-identity details as a data contract that
 * DataContractSerializer reads and writes through public auto-properties. Every member is a string
 * except isEconfirmation. An unset text member therefore stays null and the flag stays false. No
 * member checks or normalises its value. Two address sets sit side by side, the plain one and the
 * Correspondence-prefixed one, and nothing here keeps them in step.
 */
using System;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// A client's details as the ledger letter (ReportWindow) joins them to its ledger rows; written
    /// from that use (each member typed as the letter member it fills).
    /// </summary>
    [DataContract]
    public class ClientDetails
    {
        /// <summary>
        /// No DataMember sets a Name or Order, so each element name on the wire is the property
        /// name itself. Renaming a property changes the contract, and a peer still using the old
        /// name will no longer fill it.
        /// </summary>
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Address1 { get; set; }

        [DataMember]
        public string Address2 { get; set; }

        [DataMember]
        public string Address3 { get; set; }

        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string Country { get; set; }

        [DataMember]
        public string Fax { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public string PinCode { get; set; }

        [DataMember]
        public string Telephone1 { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string CDPCode { get; set; }

        /// <summary>
        /// This is a second, independent address set. CorrespondencePincode capitalises its suffix
        /// differently from PinCode above, and data contract names are case-sensitive, so the two
        /// cannot be matched by name.
        /// </summary>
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
        public string FamilyCode { get; set; }

        [DataMember]
        public string IntroducerCode { get; set; }

        [DataMember]
        public string ISDNo { get; set; }

        [DataMember]
        public string RelationshipCode { get; set; }

        [DataMember]
        public string State { get; set; }

        [DataMember]
        public string STDNo { get; set; }

        [DataMember]
        public string SubFamily { get; set; }

        [DataMember]
        public string SubGroup { get; set; }

        [DataMember]
        public string TeamLeader { get; set; }

        [DataMember]
        public string Telephone2 { get; set; }

        [DataMember]
        public string Telephone3 { get; set; }

        [DataMember]
        public string TermCode { get; set; }

        [DataMember]
        public string PanGir { get; set; }

        [DataMember]
        public string Prefix { get; set; }

        [DataMember]
        public string ReferredBy { get; set; }

        /// <summary>
        /// This is the only non-string member. When a message omits it, it deserializes as false
        /// rather than null.
        /// </summary>
        [DataMember]
        public bool isEconfirmation { get; set; }

        [DataMember]
        public string isPanAsPassWord { get; set; }

        [DataMember]
        public string CFINITYFISDOMFLAG { get; set; }
    }
}
