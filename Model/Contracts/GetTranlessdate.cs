/*
 * Carries a date as a string, so no date parsing or validation happens here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTranlessdate
    {
        [DataMember]
        public string _TdTransactionlessdate { get; set; }
    }
}
