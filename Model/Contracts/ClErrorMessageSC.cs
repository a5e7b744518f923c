/*
 * Carries one message tied to a tab and control name, plus a CTABCOMPLETE string, as a
 * serializable contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClErrorMessageSC
    {
        [DataMember]
        public string CTABNAME { get; set; }

        [DataMember]
        public string CCONTROLNAME { get; set; }

        [DataMember]
        public string CMESSAGE { get; set; }

        [DataMember]
        public string CTABCOMPLETE { get; set; }
    }
}
