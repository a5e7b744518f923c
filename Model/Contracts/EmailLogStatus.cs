/*
 * Reports one client's send result with a Status typed as the EmailSendingStatus enum. Completed
 * is that enum's only member and has value 0, so a new instance already reads Completed.
 * ClientDetails carries raw bytes serialized as base64, and the three count members are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailLogStatus
    {
        [DataMember]
        public string CSENDSTATUS { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public byte[] ClientDetails { get; set; }

        [DataMember]
        public string ErrorDescription { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public EmailSendingStatus Status { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string NACTUALCNT { get; set; }

        [DataMember]
        public string NDIFF { get; set; }

        [DataMember]
        public string NZIPFILECNT { get; set; }
    }
}
