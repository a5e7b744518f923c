/*
 * Carries five lower-case string members naming an XML directory, an XML file and a response file,
 * plus icmodified and iccalledfromld, all matched on the wire by exact spelling.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getEKYCImport
    {
        [DataMember]
        public string iccalledfromld { get; set; }

        [DataMember]
        public string icmodified { get; set; }

        [DataMember]
        public string icreponsefilename { get; set; }

        [DataMember]
        public string icxmldirectory { get; set; }

        [DataMember]
        public string icxmlfilename { get; set; }
    }
}
