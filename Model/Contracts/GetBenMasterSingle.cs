/*
 * Three-string data contract identifying one depository entry; it shares member names with
 * GetBenMaster, but nothing links the two types.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBenMasterSingle
    {
        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CDEPOSITORY { get; set; }
    }
}
