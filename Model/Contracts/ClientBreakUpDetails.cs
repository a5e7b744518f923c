/*
 * Carries a client code and a company code, both strings left null when a message omits them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBreakUpDetails
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string COMPCODE { get; set; }
    }
}
