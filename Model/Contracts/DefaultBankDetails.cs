/*
 * Holds a series code with bank name, bank code, cheque number, a change flag and CNAME as a
 * serializable contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DefaultBankDetails
    {
        [DataMember]
        public string SERIESCODE { get; set; }

        [DataMember]
        public string BankName { get; set; }

        /// <summary>
        /// Held as a double, so it keeps a numeric value only, without leading zeros.
        /// </summary>
        [DataMember]
        public double chequeno { get; set; }

        [DataMember]
        public string Bankcode { get; set; }

        [DataMember]
        public bool ChangeFlag { get; set; }

        [DataMember]
        public string CNAME { get; set; }
    }
}
