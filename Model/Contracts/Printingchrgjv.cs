/*
 * Holds one print record: a selection bool, a DateTime that is DateTime.MinValue when unset, and
 * two text codes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Printingchrgjv
    {
        [DataMember]
        public bool _NSEL { get; set; }

        [DataMember]
        public DateTime DPRINTDATE { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string REPORTCODE { get; set; }
    }
}
