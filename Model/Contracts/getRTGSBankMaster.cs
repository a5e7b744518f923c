/*
 * Holds bank details as serializable members: RTGSBankName, address, branch, city, state, IFSCCode
 * and cmicrcode as strings, plus NROWNUMBER as an int that stays 0 when incoming data omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getRTGSBankMaster
    {
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string RTGSBankName { get; set; }

        [DataMember]
        public string Address { get; set; }

        [DataMember]
        public string Branch { get; set; }

        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string IFSCCode { get; set; }

        [DataMember]
        public string State { get; set; }

        [DataMember]
        public string cmicrcode { get; set; }
    }
}
