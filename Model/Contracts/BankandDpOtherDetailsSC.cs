/*
 * Serializable bag of two bools and six string codes, each an auto-property marked [DataMember],
 * with no logic of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankandDpOtherDetailsSC
    {
        /// <summary>
        /// IsReadOnly and IsEnable are separate bools that nothing here ties together, so whoever
        /// fills the object must set each one.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string cchequprintname { get; set; }

        [DataMember]
        public string Csdpid { get; set; }

        [DataMember]
        public string Nsdpid { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string Cpayoutstatus { get; set; }

        [DataMember]
        public string lcCdslPoaDpcode { get; set; }

        [DataMember]
        public string lcNsdlPoaDpcode { get; set; }
    }
}
