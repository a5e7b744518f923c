/*
 * Carries heading values for client information as strings in one data contract: full name, branch
 * code, terminal id, back-office id and CIvrCode.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientInformationHeadingSC
    {
        [DataMember]
        public string Fullname1 { get; set; }

        [DataMember]
        public string Branchcode1 { get; set; }

        [DataMember]
        public string Terminalid1 { get; set; }

        [DataMember]
        public string Backofficeid1 { get; set; }

        [DataMember]
        public string CIvrCode { get; set; }
    }
}
