/*
 * Carries criteria for a client list request: UserAction, file name, document id, FIBSACCT,
 * OOWNCODE, proof id and HolderType. HolderType is a short, so it defaults to 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientListCrietria
    {
        [DataMember]
        public string UserAction { get; set; }

        [DataMember]
        public string FILENAME { get; set; }

        [DataMember]
        public string DOCUMENTID { get; set; }

        [DataMember]
        public short HolderType { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string PROOFID { get; set; }
    }
}
