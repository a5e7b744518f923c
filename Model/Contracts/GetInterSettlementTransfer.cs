/*
 * Holds twenty string members covering depository, address, contact and client details plus
 * further code members. With no numeric or date types, every value crosses the serializer as text,
 * including PinCode and CMobile.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetInterSettlementTransfer
    {
        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDepository { get; set; }

        [DataMember]
        public string Address1 { get; set; }

        [DataMember]
        public string Address2 { get; set; }

        [DataMember]
        public string Address3 { get; set; }

        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string DepositoryName { get; set; }

        [DataMember]
        public string PinCode { get; set; }

        [DataMember]
        public string State { get; set; }

        [DataMember]
        public string CMobile { get; set; }

        [DataMember]
        public string CSMSMessage { get; set; }

        [DataMember]
        public string InterSerial { get; set; }

        [DataMember]
        public string Vallan { get; set; }

        /// <summary>
        /// CSendSMS is a string rather than a bool, so the consumer decides how its text is read.
        /// </summary>
        [DataMember]
        public string CSendSMS { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Egroup { get; set; }

        [DataMember]
        public string Serial { get; set; }

        /// <summary>
        /// Trfegroup and Trfvallan are separate members from Egroup and Vallan; setting one pair
        /// does not change the other.
        /// </summary>
        [DataMember]
        public string Trfegroup { get; set; }

        [DataMember]
        public string Trfvallan { get; set; }
    }
}
