/*
 * A branch record as a data contract; the serializer writes its six members by property name, in
 * alphabetical order rather than the order declared here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchMasterSC
    {
        /// <summary>
        /// A DateTime member cannot be null, so an unset date holds DateTime's default.
        /// </summary>
        [DataMember]
        public DateTime CLOSEDATE { get; set; }

        [DataMember]
        public string ACTIVE { get; set; }

        [DataMember]
        public string CTCLIPADDRESS { get; set; }

        [DataMember]
        public string DEFAULTCODE { get; set; }

        [DataMember]
        public string NRECORDNO { get; set; }

        [DataMember]
        public DateTime OPENDATE { get; set; }
    }
}
