/*
 * Bundles the full set of depository-participant fields as a data contract. Because it sits in
 * Model.Paramaters, its default data contract namespace differs from that of the classes in Model.
 * Every member is a string except PinCode. DpMasterSC declares DepositoryName, DpCode, Membership,
 * Depository, Defaulter and Fareflect under identical names and types.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.Paramaters
{
    [DataContract]
    public class DpMasterParam
    {
        [DataMember]
        public string Address1 { get; set; }

        [DataMember]
        public string Address2 { get; set; }

        [DataMember]
        public string Address3 { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string ContactPerson1 { get; set; }

        [DataMember]
        public string ContactPerson2 { get; set; }

        [DataMember]
        public string Defaulter { get; set; }

        [DataMember]
        public string Depository { get; set; }

        [DataMember]
        public string DepositoryName { get; set; }

        [DataMember]
        public string DpCode { get; set; }

        [DataMember]
        public string Fareflect { get; set; }

        [DataMember]
        public string Fax { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        [DataMember]
        public string InternalCode { get; set; }

        [DataMember]
        public string Membership { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public string OfficeTelephone1 { get; set; }

        [DataMember]
        public string OfficeTelephone2 { get; set; }

        [DataMember]
        public string OfficeTelephone3 { get; set; }

        [DataMember]
        public string Pager { get; set; }

        /// <summary>
        /// An int, unlike the string PINCODE in DepositoryDetails. A missing value reads 0, and a
        /// leading zero cannot be kept, so 012345 becomes 12345.
        /// </summary>
        [DataMember]
        public int PinCode { get; set; }

        [DataMember]
        public string State { get; set; }
    }
}
