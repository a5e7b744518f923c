/*
 * Data contract with one string member, OOWNCODE, a name also used in getMultiFirmTrialBalance.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getPOASlipBook
    {
        [DataMember]
        public string OOWNCODE { get; set; }
    }
}
