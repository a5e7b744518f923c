/*
 * Carries one address-proof entry: its id and description, cIDType and cKycDocuments text, with
 * ReadOnly held as a string rather than a bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getAddProof
    {
        [DataMember]
        public string CMAINADDPROOFID { get; set; }

        [DataMember]
        public string CMAINADDPROOFDESC { get; set; }

        [DataMember]
        public string ReadOnly { get; set; }

        [DataMember]
        public string cIDType { get; set; }

        [DataMember]
        public string cKycDocuments { get; set; }
    }
}
