/*
 * Data contract holding an account name and an OOWNCODE string, with no numeric members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getMultiFirmTrialBalance
    {
        [DataMember]
        public string ACCTNAME { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }
    }
}
