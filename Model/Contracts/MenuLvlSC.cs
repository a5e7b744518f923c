/*
 * Holds one user row as a data contract: a bool NSelect and seven strings, including password,
 * Profile and contact fields. Only members marked DataMember are serialized, so a property added
 * without the attribute is not sent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuLvlSC
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string username { get; set; }

        [DataMember]
        public string account_status { get; set; }

        [DataMember]
        public string password { get; set; }

        [DataMember]
        public string Profile { get; set; }

        [DataMember]
        public string emailid { get; set; }

        [DataMember]
        public string mobile { get; set; }

        [DataMember]
        public string user_id { get; set; }
    }
}
