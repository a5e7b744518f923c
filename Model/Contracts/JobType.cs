/*
 * Enum sent by name; only these three EnumMember values can cross the contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum JobType
    {
        [EnumMember]
        RemittanceReportAuto1,
        [EnumMember]
        RemittanceReportAuto2,
        /// <summary>
        /// Renaming a member changes its serialized text.
        /// </summary>
        [EnumMember]
        UKProc
    }
}
