/*
 * Data contract with an investor code and name, matching the investor member names in
 * getGroupMasterSC.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getInvestorGroupSC
    {
        [DataMember]
        public string CInvestorname { get; set; }

        [DataMember]
        public string CInvestorcode { get; set; }
    }
}
