/*
 * Holds a guardian's address, contact and identity fields as one data contract, with the bools
 * IsReadOnly and IsEnable carried alongside. Every other member is a string except
 * Cguardianpincode, so the contract checks no formats or lengths.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MinorGuardianDetailsSC
    {
        [DataMember]
        public string Cguardianmobile1 { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string Cguardianaddress1 { get; set; }

        [DataMember]
        public string Cguardianaddress2 { get; set; }

        [DataMember]
        public string Cguardianaddress3 { get; set; }

        [DataMember]
        public string Cguardiancity { get; set; }

        [DataMember]
        public string Cguardiancountry { get; set; }

        [DataMember]
        public string Cguardianstate { get; set; }

        [DataMember]
        public string Cguardiantel1 { get; set; }

        [DataMember]
        public string Cguardiantel2 { get; set; }

        /// <summary>
        /// Because this is an int, leading zeros are dropped, so 012345 arrives as 12345. An absent
        /// value reads as 0.
        /// </summary>
        [DataMember]
        public int Cguardianpincode { get; set; }

        [DataMember]
        public string Cguardianfaxno { get; set; }

        [DataMember]
        public string Cguardiantel3 { get; set; }

        [DataMember]
        public string Cguardianname { get; set; }

        /// <summary>
        /// This is a string rather than a DateTime, so no date parsing or checking happens when the
        /// contract is read.
        /// </summary>
        [DataMember]
        public string Dtguardiandob { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string Cguardianpager { get; set; }

        [DataMember]
        public string Cguardianpanno { get; set; }

        [DataMember]
        public string Cguardianprefix { get; set; }

        /// <summary>
        /// Maskednmguarmobile and Maskednmguarpan are separate members, and nothing in this class
        /// derives them from Cguardianmobile1 or Cguardianpanno.
        /// </summary>
        [DataMember]
        public string Maskednmguarmobile { get; set; }

        [DataMember]
        public string Maskednmguarpan { get; set; }

        [DataMember]
        public string cGuardianEmailid { get; set; }

        [DataMember]
        public string cGuardianvid { get; set; }
    }
}
