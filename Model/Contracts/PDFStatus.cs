using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PDFStatus
    {
        [DataMember]
        public string FileStatus { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public DateTime EndDateTime { get; set; }
    }
}
