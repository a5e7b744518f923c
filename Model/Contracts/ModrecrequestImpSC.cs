/*
 * One request record: a cheque number, a requested amount as a double and four free-text remark
 * strings. The amount reads as 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModrecrequestImpSC
    {
        [DataMember]
        public string CCHEQUENO { get; set; }

        [DataMember]
        public double NAMOUNTREQUESTED { get; set; }

        [DataMember]
        public string REEMARK1 { get; set; }

        [DataMember]
        public string REEMARK2 { get; set; }

        [DataMember]
        public string REEMARK3 { get; set; }

        [DataMember]
        public string REEMARK4 { get; set; }
    }
}
