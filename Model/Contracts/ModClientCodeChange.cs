/*
 * Data contract for one client code change record. It holds the old and new client, branch and
 * scrip codes and names, start, end and change-done dates, a status, remarks and an IsSent flag.
 * All members are plain auto-properties with no checks, so the code that fills the object must
 * keep old and new values consistent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClientCodeChange
    {
        [DataMember]
        public string CREMARKS { get; set; }

        [DataMember]
        public bool IsSent { get; set; }

        /// <summary>
        /// A DateTime member that is never assigned holds DateTime.MinValue and is serialized as
        /// that value rather than left out.
        /// </summary>
        [DataMember]
        public DateTime DCHANGEDONEDATE { get; set; }

        [DataMember]
        public string COLDCLIENTCODE { get; set; }

        [DataMember]
        public string COLDCLIENTNAME { get; set; }

        [DataMember]
        public string CNEWBRANCHCODE { get; set; }

        [DataMember]
        public string COLDBRANCHCODE { get; set; }

        [DataMember]
        public string COLDBRANCHNAME { get; set; }

        [DataMember]
        public string COLDSCRIPCODE { get; set; }

        [DataMember]
        public string CNEWCLIENTCODE { get; set; }

        [DataMember]
        public string CNEWSCRIPCODE { get; set; }

        [DataMember]
        public string COLDSCRIPNAME { get; set; }

        [DataMember]
        public string CNEWBRANCHNAME { get; set; }

        [DataMember]
        public DateTime DENDDATE { get; set; }

        [DataMember]
        public DateTime DSTARTDATE { get; set; }

        [DataMember]
        public string CNEWCLIENTNAME { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }
    }
}
