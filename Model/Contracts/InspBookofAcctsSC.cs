/*
 * Contract with one string member, which is null when not supplied.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InspBookofAcctsSC
    {
        [DataMember]
        public string CACCOUNTNAME { get; set; }
    }
}
