/*
 * Serializable data contract of twelve members, eleven strings and the int TRANSACTIONNO, with no
 * behaviour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSetupAccountsDetails
    {
        /// <summary>
        /// BankName is in mixed case. Its serialized name keeps that exact casing, and names are
        /// matched case-sensitively when data is read back.
        /// </summary>
        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string BANKACCOUNTNUMBER { get; set; }

        [DataMember]
        public string BANKBRANCHCODE { get; set; }

        [DataMember]
        public string IFSCCODE { get; set; }

        [DataMember]
        public string MICRBANKCODE { get; set; }

        [DataMember]
        public string POWEROFATTORNEY { get; set; }

        [DataMember]
        public string BANKACCOUNTTYPE { get; set; }

        [DataMember]
        public string ADDDEL { get; set; }

        [DataMember]
        public string BANKCODE { get; set; }

        /// <summary>
        /// An int, read as 0 when absent.
        /// </summary>
        [DataMember]
        public int TRANSACTIONNO { get; set; }

        [DataMember]
        public string CMSBANK { get; set; }

        [DataMember]
        public string DEFAULTMODE { get; set; }
    }
}
