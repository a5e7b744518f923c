/*
 * Data contract pairing two strings, CACCOUNTCODE and CACCOUNTNAME, for one account.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCPeriodicalBalanceSC
    {
        [DataMember]
        public string CACCOUNTCODE { get; set; }

        [DataMember]
        public string CACCOUNTNAME { get; set; }
    }
}
