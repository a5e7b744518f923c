/*
 * Carries a response record as a data contract: the NSelect flag, two byte arrays, the DRETURNDATE
 * DateTime and fifteen strings. DDATEOFRECEIPT and the N-prefixed members other than NSelect are
 * strings, so nothing here parses or checks them as dates or numbers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RMClientResponse
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CSENDERMESSAGE { get; set; }

        /// <summary>
        /// A non-nullable DateTime: if the sender omits it, it stays DateTime.MinValue rather than
        /// null.
        /// </summary>
        [DataMember]
        public DateTime DRETURNDATE { get; set; }

        /// <summary>
        /// Byte arrays are serialized as base64 text, so each image adds about a third more than
        /// its raw size to the message.
        /// </summary>
        [DataMember]
        public byte[] PRETURNIMAGE { get; set; }

        [DataMember]
        public byte[] PSENDERIMAGE { get; set; }

        [DataMember]
        public string CBRANCHNAME { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CIMEINUMBER { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CRELATIONNAME { get; set; }

        [DataMember]
        public string CRETURNMESSAGE { get; set; }

        [DataMember]
        public string DDATEOFRECEIPT { get; set; }

        [DataMember]
        public string NBRANCHCODE { get; set; }

        [DataMember]
        public string NPARENTTOKENNUMBER { get; set; }

        [DataMember]
        public string NPENDINGDAYS { get; set; }

        [DataMember]
        public string NRELATIONCODE { get; set; }

        [DataMember]
        public string NTOKENNUMBER { get; set; }
    }
}
