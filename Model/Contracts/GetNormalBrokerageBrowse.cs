/*
 * Serializable data contract pairing two strings, CDEVICE and OOWNCODE, with no behaviour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetNormalBrokerageBrowse
    {
        [DataMember]
        public string CDEVICE { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }
    }
}
