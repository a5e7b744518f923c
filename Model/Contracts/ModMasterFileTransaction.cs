/*
 * Data contract holding a start time, an end time and a duration; the duration is carried as text,
 * not as a number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModMasterFileTransaction
    {
        [DataMember]
        public DateTime ENDTIME { get; set; }

        [DataMember]
        public DateTime STARTTIME { get; set; }

        [DataMember]
        public string TIMEINSECONDS { get; set; }
    }
}
