/*
 * Pairs a client code and a document number with raw bytes in DOCIMG, which DataContractSerializer
 * writes as base64 text, plus a cVideoUrl string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DocUploadedSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public byte[] DOCIMG { get; set; }

        [DataMember]
        public string NEKYCDOUCMENTNO { get; set; }

        [DataMember]
        public string cVideoUrl { get; set; }
    }
}
