/*
 * Wraps a single int, FINOPEN, which is 0 when the data omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashBankDetail1
    {
        [DataMember]
        public int FINOPEN { get; set; }
    }
}
