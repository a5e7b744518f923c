/*
 * Carries a charge code, firm number and posting account as text, plus an integer option that
 * reads as 0 when absent from a message.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PostingAccountDetailSC
    {
        [DataMember]
        public string icChargeCode { get; set; }

        [DataMember]
        public string icFirmnumber { get; set; }

        [DataMember]
        public string icPostingAccount { get; set; }

        [DataMember]
        public int inOptionselected { get; set; }
    }
}
