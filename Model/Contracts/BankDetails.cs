/*
 * Carries one client bank line as a data contract: account, bank code and name, a selection flag
 * and ValMember.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankDetails
    {
        [DataMember]
        public string Account { get; set; }

        [DataMember]
        public string Bankcode { get; set; }

        [DataMember]
        public string BankName { get; set; }

        /// <summary>
        /// chequeno is a double, so a cheque number with leading zeros loses them when stored here.
        /// </summary>
        [DataMember]
        public double chequeno { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string ValMember { get; set; }
    }
}
