/*
 * Data contract with an int batch number and two non-nullable dates, each of which is
 * DateTime.MinValue when not set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSebiFlushOut
    {
        [DataMember]
        public int nBatchnumber { get; set; }

        [DataMember]
        public DateTime dTransactiondate { get; set; }

        [DataMember]
        public DateTime dVoucherDate { get; set; }
    }
}
