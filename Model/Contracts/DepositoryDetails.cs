/*
 * Carries one depository record as a data contract. All nine properties are strings marked
 * [DataMember], so each one travels under its own exact name. PINCODE stays text, unlike the int
 * PinCode in DpMasterParam.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DepositoryDetails
    {
        [DataMember]
        public string ADDRESS1 { get; set; }

        [DataMember]
        public string ADDRESS2 { get; set; }

        [DataMember]
        public string ADDRESS3 { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CITY { get; set; }

        [DataMember]
        public string DEPOSITORY { get; set; }

        [DataMember]
        public string DEPOSITORYNAME { get; set; }

        [DataMember]
        public string PINCODE { get; set; }

        [DataMember]
        public string STATE { get; set; }
    }
}
