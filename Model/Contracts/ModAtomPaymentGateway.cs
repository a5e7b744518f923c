/*
 * Holds one payment gateway setting row as a data contract. It has firm, merchant, channel, login
 * and product identifiers, a URL, request and response signature strings, key strings and a
 * voucher series. NTRANSACTIONAMT is the only member that is not a string, and every member is
 * written wherever the contract is serialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAtomPaymentGateway
    {
        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CMERCHANTID { get; set; }

        [DataMember]
        public string CCHANNELID { get; set; }

        [DataMember]
        public string CCURRENCY { get; set; }

        [DataMember]
        public string CDISCRIMINATOR { get; set; }

        [DataMember]
        public string CLOGINID { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string CPASSWORD { get; set; }

        [DataMember]
        public string CPRODUCTID { get; set; }

        [DataMember]
        public string CSIGNATURE_REQUEST { get; set; }

        [DataMember]
        public string CSIGNATURE_RESPONSE { get; set; }

        [DataMember]
        public string CUPDATEDIRECTLIMIT { get; set; }

        [DataMember]
        public string CURL { get; set; }

        [DataMember]
        public string CVOUCHERSERIES { get; set; }

        /// <summary>
        /// Because this is an int, an amount with a fractional part cannot be held, and an absent
        /// value reads as 0.
        /// </summary>
        [DataMember]
        public int NTRANSACTIONAMT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CNTPVKey { get; set; }

        [DataMember]
        public string CTPVKey { get; set; }

        /// <summary>
        /// This is a free-form string, and nothing here limits it to a fixed set of values.
        /// </summary>
        [DataMember]
        public string cUserAction { get; set; }
    }
}
