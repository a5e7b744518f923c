/*
 * Carries a BRANCHCODE and ClMargVerf, both strings, for one client.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientGlobalDetails
    {
        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string ClMargVerf { get; set; }
    }
}
