/*
 * Links a client code to one DP code and DP id as a small serializable record.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getdematdetails
    {
        [DataMember]
        public string DpCode { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string DpId { get; set; }
    }
}
