/*
 * Data contract for one beneficiary row; NCMACCOUNT is a string here but an int in GetBenMaster,
 * so a value moved between the two needs explicit conversion.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBeneficiaryMaster
    {
        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CMARGINACCOUNT { get; set; }

        [DataMember]
        public string NCMACCOUNT { get; set; }

        [DataMember]
        public int NNBFCAPPROVEDSCRIPS { get; set; }

        [DataMember]
        public int NPLEDGEACCOUNT { get; set; }
    }
}
