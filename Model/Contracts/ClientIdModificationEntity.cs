using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientIdModificationEntity
    {
        [DataMember]
        public string TransactionDt { get; set; }

        [DataMember]
        public string chkIgInst { get; set; }

        [DataMember]
        public string chkInst { get; set; }
    }
}
