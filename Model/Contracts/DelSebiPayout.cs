/*
 * Carries book type, exchange and firm codes, a transaction date, a voucher date and a settlement
 * number as a serializable contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DelSebiPayout
    {
        [DataMember]
        public string icbooktypecode { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        /// <summary>
        /// Both dates are non-nullable, so an unset one serializes as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime ictransactiondate { get; set; }

        [DataMember]
        public DateTime icvoucherdate { get; set; }

        [DataMember]
        public int insettlement { get; set; }
    }
}
