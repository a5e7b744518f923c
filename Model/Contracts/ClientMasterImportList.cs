/*
 * Reports the outcome for one client row of an import: the client's code and name, the table it
 * concerns, a Result string and a Reason string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientMasterImportList
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Reason { get; set; }

        [DataMember]
        public string Result { get; set; }

        [DataMember]
        public string TableName { get; set; }
    }
}
