/*
 * A data contract of four text members and the bool NSelect, which stays false unless set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSetupAccountsSearch
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string BRANCHNAME { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}
