/*
 * Carries a description, voucher number and NINCORRECTVAL, all strings, so NINCORRECTVAL is not
 * parsed as a number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBeneficaryCharges
    {
        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CVOUCHERNO { get; set; }

        [DataMember]
        public string NINCORRECTVAL { get; set; }
    }
}
