/*
 * Data contract carrying one string member, jobtype1.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SchedulerJobType
    {
        [DataMember]
        public string jobtype1 { get; set; }
    }
}
