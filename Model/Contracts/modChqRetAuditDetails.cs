/*
 * Serializable contract whose only data member is the string CMACHINEIP.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modChqRetAuditDetails
    {
        [DataMember]
        public string CMACHINEIP { get; set; }
    }
}
