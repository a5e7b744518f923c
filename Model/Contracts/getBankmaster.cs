/*
 * Carries one bank master row over WCF: codes, three address lines, city, pincode, payment mode
 * and RTGS bank name, along with mapping flags and a selection flag. Most members are strings,
 * including ACCOUNTNOLENGTH and the NMAPPING, NDUALMAPPING and NATOMBANK flags, so callers compare
 * their text rather than numbers or booleans.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBankmaster
    {
        [DataMember]
        public string Fibsacct { get; set; }

        /// <summary>
        /// NROWNUMBER is a non-nullable int, so a missing value deserializes as 0.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string Address2 { get; set; }

        [DataMember]
        public string CLIENCODE { get; set; }

        [DataMember]
        public string CODINBANKCODE { get; set; }

        [DataMember]
        public string Oowncode { get; set; }

        [DataMember]
        public string Address1 { get; set; }

        [DataMember]
        public string ACCOUNTNOLENGTH { get; set; }

        [DataMember]
        public string Address3 { get; set; }

        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string NATOMBANK { get; set; }

        [DataMember]
        public string NDUALMAPPING { get; set; }

        [DataMember]
        public string NMAPPING { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string PaymentMode { get; set; }

        [DataMember]
        public string PinCode { get; set; }

        [DataMember]
        public string RTGSBANKNAME { get; set; }

        [DataMember]
        public string catombankcode { get; set; }
    }
}
