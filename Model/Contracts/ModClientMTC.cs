/*
 * Data contract holding four string members for an account: AccountCode, AccountName, BranchCode
 * and a separate Code, with no validation.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClientMTC
    {
        [DataMember]
        public string AccountCode { get; set; }

        [DataMember]
        public string AccountName { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string Code { get; set; }
    }
}
