/*
 * Data contract of three strings describing one row: DESCRIPTION, INCORRECTVALUE and VOUCHERNO.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SMSChargesDtlsSC
    {
        [DataMember]
        public string DESCRIPTION { get; set; }

        [DataMember]
        public string INCORRECTVALUE { get; set; }

        [DataMember]
        public string VOUCHERNO { get; set; }
    }
}
