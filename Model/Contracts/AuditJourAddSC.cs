/*
 * Carries two strings, JVNUMBER and NVALLAN, which are null until assigned, as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AuditJourAddSC
    {
        [DataMember]
        public string JVNUMBER { get; set; }

        [DataMember]
        public string NVALLAN { get; set; }
    }
}
